' Defines one styler class per control type, each deriving from BaseStyle(Of T) for that type and
' implementing IStyle by forwarding Apply and ForceApply to the base class. ApplyDefaultStyles
' sets the baseline look for every control of the type. Private methods tagged with
' ExtendedPropertyText_* attributes hold named variants. These classes never call those variants
' themselves; the attribute is their only link here, so the base class decides when they run
' relative to the defaults. Several defaults react to values a variant may have set, such as a
' Color.Blue foreground, so that order matters.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports System.Drawing
Imports InovarMais.Core.Web.Style
Imports InovarMais.Core.Web

<Serializable()>
Public Class FormStyler
    Inherits BaseStyle(Of InovarMais.Core.Web.FormBase)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As FormBase)
        ' Every form gets 8.25pt Trebuchet MS whatever font it had, unlike LabelStyler, which
        ' replaces only a regular 8.25pt font.
        c.Font = New Font("Trebuchet MS", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    ''' <summary>
    ''' Takes an untyped Control and passes it to the generic base, so choosing between the defaults
    ''' and the attributed variants happens there, not in this class; the other stylers' Apply and
    ''' ForceApply pairs work the same way.
    ''' </summary>
    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_PopUp()> _
    Private Sub PopUp(c As InovarMais.Core.Web.FormBase)
        ' PopUp has no visible frame: zero width and BorderStyle.None, with a tool-window caption
        ' and the form centred on screen. It sets the same border colour as PopUp3D, which draws a
        ' border with it.
        c.BackColor = Color.White
        c.BorderColor = New BorderColor(Color.FromArgb(1, 48, 59))
        c.BorderStyle = BorderStyle.None
        c.BorderWidth = New BorderWidth(0)
        c.StartPosition = FormStartPosition.CenterScreen
        c.FormBorderStyle = FormBorderStyle.FixedToolWindow
    End Sub

    <ExtendedPropertyText_PopUp3D()>
    Private Sub PopUp3D(c As InovarMais.Core.Web.FormBase)
        ' Differs from PopUp by drawing a 2-pixel single border in the shared colour, using a
        ' Fixed3D frame and hiding the minimize and maximize boxes, so the window keeps its design
        ' size.
        c.BackColor = Color.White
        c.BorderColor = New BorderColor(Color.FromArgb(1, 48, 59))
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = New BorderWidth(2)
        c.StartPosition = FormStartPosition.CenterScreen
        c.FormBorderStyle = FormBorderStyle.Fixed3D
        c.MinimizeBox = False
        c.MaximizeBox = False
    End Sub

End Class

<Serializable()>
Public Class UserControlStyler
    Inherits BaseStyle(Of InovarMais.Core.Web.UserControlBase)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As UserControlBase)
    End Sub

    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_Header()>
    Private Sub Header(c As UserControlBase)

    End Sub
End Class
<Serializable()>
Public Class FlowLayoutPanelStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.FlowLayoutPanel)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.FlowLayoutPanel)
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
    <ExtendedPropertyText_BackTopPanelSchedule()>
    Private Sub BackTopPanelSchedule(c As Gizmox.WebGUI.Forms.FlowLayoutPanel)
        ' The only styling for flow panels here; no default is applied, so panels without this
        ' variant keep their own background.
        c.BackColor = Color.White
    End Sub
End Class

<Serializable()>
Public Class PanelStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.Panel)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.Panel)
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_PanelPopUp()>
    Private Sub PanelPopUp(c As Gizmox.WebGUI.Forms.Panel)
        ' Solid light grey background (202, 202, 202) for panels used inside pop-ups.
        c.BackColor = Color.FromArgb(202, 202, 202)
    End Sub

    <ExtendedPropertyText_TopPanelSchedule()>
    Private Sub TopPanelSchedule(c As Gizmox.WebGUI.Forms.Panel)
        c.BackColor = Color.White
    End Sub

    <ExtendedPropertyText_pnlHelp()>
    Private Sub pnlHelp(c As Gizmox.WebGUI.Forms.Panel)
        ' Centres the icon so it does not tile across the panel, whatever the panel's size.
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.ask)
        c.BackgroundImageLayout = ImageLayout.Center
    End Sub

End Class

<Serializable()>
Public Class LabelStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.Label)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.Label)
        ' Replaces only a font that is still regular 8.25pt, in any family. A 10pt label or a bold
        ' 8.25pt label, as TextoDestacado and DataGridViewHeader produce, keeps its font; a
        ' regular 8.25pt label in another family becomes Trebuchet MS.
        If c.Font.Size = 8.25F And c.Font.Style = FontStyle.Regular Then
            c.Font = New Font("Trebuchet MS", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If
        ' Exact Color.Blue, the value Normal and DataGridViewHeader assign, becomes black text and
        ' border whenever the defaults run. A blue built with Color.FromArgb(0, 0, 255) does not
        ' match, because System.Drawing.Color equality also compares the named-colour state.
        If c.ForeColor = Color.Blue Then
            c.BorderColor = Color.Black
            c.ForeColor = Color.Black
        End If
    End Sub

    <ExtendedPropertyText_TextoDestacado()>
    Private Sub TextoDestacado(c As Gizmox.WebGUI.Forms.Label)
        ' Bold 8.25pt keeps the regular-8.25pt check in ApplyDefaultStyles from resetting this
        ' font.
        c.Font = New Font("Trebuchet MS", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Color.FromArgb(75, 116, 150)
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_Normal()>
    Private Sub Normal(c As Gizmox.WebGUI.Forms.Label)
        ' Sets only the colour; the label's font and border are left as they were.
        c.ForeColor = Color.Blue
    End Sub

    <ExtendedPropertyText_DataGridViewHeader()>
    Private Sub DataGridViewHeader(c As Label)
        'Esta propriedade definir o cabeçalho das colunas do DataGridView.
        c.TextAlign = Drawing.ContentAlignment.MiddleCenter
        ' Same Color.Blue as Normal, so the blue-to-black rule in ApplyDefaultStyles applies to
        ' header labels too.
        c.ForeColor = Color.Blue
        c.Font = New Font("Trebuchet MS", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ' A light grey fill and single border make the label look like a grid header cell.
        c.BackColor = Color.FromArgb(240, 240, 240)
        c.BorderStyle = BorderStyle.FixedSingle
    End Sub

    <ExtendedPropertyText_LabelSchedule()>
    Private Sub LabelSchedule(c As Gizmox.WebGUI.Forms.Label)
        ' Black is set directly, not through the Color.Blue conversion in ApplyDefaultStyles.
        c.ForeColor = Color.Black
    End Sub
End Class

<Serializable()>
Public Class TextBoxStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.TextBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.TextBox)
        ' Unlike labels, every text box gets Tahoma, a grey single border and blue-grey text (51,
        ' 102, 153), with no check of the current values.
        c.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderColor = Color.FromArgb(102, 102, 102)
        c.ForeColor = Color.FromArgb(51, 102, 153)
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
    <ExtendedPropertyText_ErrorText()>
    Private Sub ErrorText(c As Gizmox.WebGUI.Forms.TextBox)
        ' Dark red replaces the default blue-grey text; which of the two remains depends on the
        ' order the base class runs them.
        c.ForeColor = Color.DarkRed
    End Sub
End Class

<Serializable()>
Public Class ComboBoxStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.ComboBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.ComboBox)
        ' 21 pixels matches DateTimePickerStyler, so combo boxes and date pickers line up on the
        ' same row.
        c.Height = 21
        c.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
End Class

<Serializable()>
Public Class DateTimePickerStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.DateTimePicker)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.DateTimePicker)
        ' Black text and border with Tahoma, height 21 like ComboBoxStyler.
        c.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Color.Black
        c.ForeColor = Color.Black
        c.Height = 21
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
End Class

<Serializable()>
Public Class CheckBoxStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.CheckBox)
    Implements IStyle


    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.CheckBox)
        ' Same regular-8.25pt check as LabelStyler, but the replacement family is Tahoma, not
        ' Trebuchet MS.
        If c.Font.Size = 8.25F And c.Font.Style = FontStyle.Regular Then
            c.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If

        ' Turned off so the check box is not drawn with the visual-style background and its own
        ' BackColor is used.
        c.UseVisualStyleBackColor = False

        If c.ForeColor = Color.Blue Then
            c.BorderColor = Color.Black
            c.ForeColor = Color.Black
        End If
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
End Class
<Serializable()>
Public Class RadioButtonStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.RadioButton)
    Implements IStyle


    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.RadioButton)
        ' Blue-to-black rule as for labels and check boxes; unlike them, radio buttons get no font
        ' change.
        If c.ForeColor = Color.Blue Then
            c.BorderColor = Color.Black
            c.ForeColor = Color.Black
        End If
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_Normal()>
    Private Sub Normal(c As Gizmox.WebGUI.Forms.RadioButton)
        ' This blue is built with FromArgb, so it is not equal to Color.Blue, and the
        ' blue-to-black rule in ApplyDefaultStyles leaves it unchanged.
        c.ForeColor = Color.FromArgb(0, 114, 198)
    End Sub
End Class

<Serializable()>
Public Class GroupBoxStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.GroupBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.GroupBox)
        ' The same colour the form styles use for borders, applied here to the group box caption
        ' and contents text.
        c.ForeColor = Color.FromArgb(1, 48, 59)
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
End Class

<Serializable()>
Public Class DataGridViewStyler
    Inherits BaseStyle(Of Gizmox.WebGUI.Forms.DataGridView)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As Gizmox.WebGUI.Forms.DataGridView)
        ' New style objects are built on every call, so no two grids share a DataGridViewCellStyle
        ' instance and changing one grid's style leaves the others as they are.
        Dim ptBR As New System.Globalization.CultureInfo("pt-PT")
        'Cria um estilo default para as linhas alternadas
        Dim dataGridViewCellStyle1 As New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        dataGridViewCellStyle1.BackColor = Color.White
        dataGridViewCellStyle1.FormatProvider = ptBR

        'Cria o estilo para o cabeçalho das colunas
        Dim cabecDGVcelStyle As New DataGridViewCellStyle
        ' Header text sits middle-left with 5 pixels of left padding, bold black Tahoma on the
        ' system control colour, and wraps when a header is too long.
        cabecDGVcelStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cabecDGVcelStyle.BackColor = SystemColors.Control
        cabecDGVcelStyle.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        cabecDGVcelStyle.ForeColor = Color.Black
        cabecDGVcelStyle.FormatProvider = ptBR
        cabecDGVcelStyle.SelectionBackColor = SystemColors.Highlight
        cabecDGVcelStyle.SelectionForeColor = SystemColors.HighlightText
        cabecDGVcelStyle.WrapMode = DataGridViewTriState.True
        cabecDGVcelStyle.Padding = New Padding(5, 0, 0, 0)

        'Cria o estilo para cada célula
        Dim dtGridvCellStyle As New DataGridViewCellStyle
        ' Body cells use the same Tahoma and blue-grey text as TextBoxStyler. Selected rows keep
        ' that text colour on light grey (237, 237, 237), not the system highlight.
        dtGridvCellStyle.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        dtGridvCellStyle.ForeColor = Color.FromArgb(51, 102, 153)
        dtGridvCellStyle.FormatProvider = ptBR
        dtGridvCellStyle.SelectionBackColor = Color.FromArgb(237, 237, 237)
        dtGridvCellStyle.SelectionForeColor = Color.FromArgb(51, 102, 153)
        ' Null cell values are shown as an empty string rather than the grid's own null text.
        dtGridvCellStyle.NullValue = ""

        'Esta propriedade vai permitir que as colunas sejam visualizadas com as sobrinhas de cada linha selecionada.
        c.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        'Para o caso de os dados de uma grid não poderem ser alterados
        'Adicionar Linhas
        c.AllowUserToAddRows = False
        ' Grids start read-only for row structure and fixed in column width;
        ' AllowUserToInsertAndDelete turns adding and deleting rows back on.
        c.AllowUserToDeleteRows = False
        c.AllowUserToResizeColumns = False
        c.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        c.BackgroundColor = Color.White
        c.BorderColor = Color.Silver
        c.BorderStyle = BorderStyle.Fixed3D
        c.BorderWidth = 1
        c.CellBorderStyle = DataGridViewCellBorderStyle.None
        c.ColumnHeadersDefaultCellStyle = cabecDGVcelStyle
        c.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        ' Row headers are hidden, so the 50-pixel width only matters if a later step makes them
        ' visible.
        c.RowHeadersVisible = False
        c.RowHeadersWidth = 50
        c.CellBorderStyle = DataGridViewCellBorderStyle.Single
        c.RowsDefaultCellStyle = dtGridvCellStyle
        ' Only vertical scrolling by default; wide grids need the BothScroolBars variant to scroll
        ' sideways.
        c.ScrollBars = ScrollBars.Vertical
    End Sub

    Public Overloads Sub Apply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Gizmox.WebGUI.Forms.Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

    <ExtendedPropertyText_BothScroolBars()>
    Private Sub BothScroolBars(c As Gizmox.WebGUI.Forms.DataGridView)
        ' Replaces the Vertical scrolling set in ApplyDefaultStyles with both directions.
        c.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Both
    End Sub

    <ExtendedPropertyText_FullRowSelect()> _
    Private Sub FullRowSelect(c As Gizmox.WebGUI.Forms.DataGridView)
        ' Sets the same selection mode as ApplyDefaultStyles, so the grid keeps full-row selection
        ' even if another step changed it.
        c.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
    End Sub

    <ExtendedPropertyText_AllowUserToInsertAndDelete()>
    Private Sub AllowUserToInsertAndDelete(c As Gizmox.WebGUI.Forms.DataGridView)
        ' Reverses the read-only defaults for adding and deleting rows; column resizing stays off.
        c.AllowUserToAddRows = True
        c.AllowUserToDeleteRows = True
    End Sub

    <ExtendedPropertyText_DataGridViewProposta()>
    Private Sub Proposta(c As Gizmox.WebGUI.Forms.DataGridView)
        ' Builds the same three styles as ApplyDefaultStyles, with these differences: the header
        ' has no left padding, body cells are aligned top-left, header height cannot be resized,
        ' row headers are visible and 10 pixels wide, and rows can be resized.
        Dim ptBR As New System.Globalization.CultureInfo("pt-PT")
        ' Prepare Styles to set specific properties for DataGridView 
        'Cria um estilo default para as linhas alternadas
        Dim dataGridViewCellStyle1 As New DataGridViewCellStyle()
        dataGridViewCellStyle1.BackColor = Color.White
        dataGridViewCellStyle1.FormatProvider = ptBR

        'Cria o estilo para o cabeçalho das colunas
        Dim cabecDGVcelStyle As New DataGridViewCellStyle()
        cabecDGVcelStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cabecDGVcelStyle.BackColor = SystemColors.Control
        cabecDGVcelStyle.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        cabecDGVcelStyle.ForeColor = Color.Black
        cabecDGVcelStyle.FormatProvider = ptBR
        cabecDGVcelStyle.SelectionBackColor = SystemColors.Highlight
        cabecDGVcelStyle.SelectionForeColor = SystemColors.HighlightText
        cabecDGVcelStyle.WrapMode = DataGridViewTriState.True

        'Cria o estilo para cada célula
        Dim dtGridvCellStyle As New DataGridViewCellStyle()
        dtGridvCellStyle.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        dtGridvCellStyle.ForeColor = Color.FromArgb(51, 102, 153)
        dtGridvCellStyle.FormatProvider = ptBR
        dtGridvCellStyle.SelectionBackColor = Color.FromArgb(237, 237, 237)
        dtGridvCellStyle.SelectionForeColor = Color.FromArgb(51, 102, 153)
        dtGridvCellStyle.NullValue = ""
        ' Top-left alignment keeps the first line of wrapped or tall rows at the top of the cell,
        ' since this variant lets users resize rows.
        dtGridvCellStyle.Alignment = DataGridViewContentAlignment.TopLeft


        With c
            'Esta propriedade vai permitir que as colunas sejam visualizadas com as sobrinhas de cada linha selecionada.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            'Para o caso de os dados de uma grid não poderem ser alterados
            'Adicionar Linhas

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
            .BackgroundColor = Color.White
            .BorderColor = Color.Silver
            .BorderStyle = BorderStyle.Fixed3D
            .BorderWidth = 1
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .ColumnHeadersDefaultCellStyle = cabecDGVcelStyle
            ' Header height is locked here, while ApplyDefaultStyles lets the user resize it.
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' A narrow 10-pixel visible row header gives a row-selection strip without taking much
            ' width.
            .RowHeadersWidth = 10
            .RowHeadersVisible = True
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .RowsDefaultCellStyle = dtGridvCellStyle
            .ScrollBars = ScrollBars.Vertical
            .AllowUserToResizeRows = True
        End With
    End Sub
End Class
