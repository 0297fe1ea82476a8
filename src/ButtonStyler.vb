' Styles Gizmox WebGUI buttons by setting their colours, fonts, sizes and background icons.
' ApplyDefaultStyles swaps two stock colours for the house colours. The IStyle entry points Apply
' and ForceApply pass the control straight to the generic BaseStyle(Of Button). Each private
' preset overwrites a fixed set of properties on the button it is given. Most presets clear the
' caption and show an icon from MyResources.GetIcon on a flat, transparent face, while a few keep
' the caption and set a text colour, back colour and font. The presets keep no state of their own,
' so whichever code runs last on a property sets its final value.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Style

''' <summary>
''' Class ButtonStyler
''' </summary>
Public Class ButtonStyler
    Inherits InovarMais.Core.Web.Style.BaseStyle(Of Button)
    Implements IStyle

#Region "Init"

    ''' <summary>
    ''' Only exact matches are replaced: a ForeColor equal to Color.Blue becomes the gray
    ''' 102,102,102, and a BackColor equal to Color.White becomes Transparent. Any other colour set
    ''' on the button is kept. System.Drawing.Color equality also compares whether the colour is a
    ''' named one, so a blue built with FromArgb(0, 0, 255) is not equal to Color.Blue and is left
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub ApplyDefaultStyles(ByVal c As Button)
        If c.ForeColor = Drawing.Color.Blue Then
            c.ForeColor = Drawing.Color.FromArgb(102, 102, 102)
        End If
        If c.BackColor = Drawing.Color.White Then
            c.BackColor = Drawing.Color.Transparent
        End If
    End Sub
#End Region

#Region "IStyler"
    ''' <summary>
    ''' Declared with a Control parameter so that the IStyle contract can accept any control. The
    ''' call hands it unchanged to BaseStyle(Of Button).Apply, so how a control that is not a Button
    ''' is handled is decided by the base class.
    ''' </summary>
    Public Overloads Sub Apply(ByVal c As Control) Implements InovarMais.Core.Web.Style.IStyle.Apply
        MyBase.Apply(c)
    End Sub

    ''' <summary>
    ''' Same pass-through as Apply, sending the control unchanged to the base ForceApply.
    ''' </summary>
    Public Overloads Sub ForceApply(ByVal c As Control) Implements InovarMais.Core.Web.Style.IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub
#End Region

#Region "Button"

    ''' <summary>
    ''' Icon-only preset at 24x24. Clearing Text stops a caption from being drawn over the icon.
    ''' Stretch fills the whole face and distorts an icon that is not square, unlike the Zoom used
    ''' by most presets, which keeps the icon's proportions.
    ''' </summary>
    Private Sub btAdicionar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.adicionar)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btWarning(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.alert)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Uses the same eleminar icon and the same settings as btDelete. The two are separate copies,
    ''' so editing one does not change the other.
    ''' </summary>
    Private Sub btApagar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.eleminar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Unlike the other icon presets, this one sets BackColor to White instead of Transparent and
    ''' is 25x25 instead of 24x24. If ApplyDefaultStyles runs on the button after this preset, the
    ''' White back colour is turned into Transparent.
    ''' </summary>
    Private Sub Sync(ByVal c As Button)
        c.Text = ""
        c.BackColor = Drawing.Color.White
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.refresh)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(25, 25)
        c.FlatStyle = FlatStyle.Flat
    End Sub
    ''' <summary>
    ''' Leaves the existing Text and BackgroundImage alone. It sets a hand cursor, no border, black
    ''' text, a 42x25 size and the CustomStyle key "F", which is passed on exactly as written.
    ''' </summary>
    Private Sub Report(ByVal c As Button)
        c.Cursor = Cursors.Hand
        c.BorderStyle = BorderStyle.None
        c.CustomStyle = ("F")
        c.FlatStyle = FlatStyle.Flat
        c.ForeColor = Drawing.Color.Black
        c.Size = New System.Drawing.Size(42, 25)
    End Sub
    ''' <summary>
    ''' Sized 23x25, so it is one pixel narrower and one pixel taller than the 24x24 icon presets.
    ''' </summary>
    Private Sub btGuardar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.guardar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(23, 25)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Text-style preset that keeps the caption and size, setting white text on the colour
    ''' 75,116,150. Each channel is converted to Byte and back to Integer, which only accepts values
    ''' from 0 to 255. Here 75, 116 and 150 all pass through unchanged. The font is Trebuchet MS at
    ''' 8.25 points, regular, with GDI character set 0.
    ''' </summary>
    Private Sub btFuncionalidade(ByVal c As Button)
        c.ForeColor = Drawing.Color.White
        c.BackColor = Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(150, Byte), Integer))
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Same white text and font as btFuncionalidade, with the back colour 75,152,127 instead.
    ''' </summary>
    Private Sub btGuardarText(ByVal c As Button)
        c.ForeColor = Drawing.Color.White
        c.BackColor = Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Same white text and font as the other text presets, with the named colour IndianRed as the
    ''' back colour.
    ''' </summary>
    Private Sub btRemoverText(ByVal c As Button)
        c.ForeColor = Drawing.Color.White
        c.BackColor = Drawing.Color.IndianRed
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Shows the same adicionar icon as btAdicionar, but with Zoom instead of Stretch and at the
    ''' 23x25 size used by btGuardar.
    ''' </summary>
    Private Sub btAddSchedule(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.adicionar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(23, 25)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btEdit(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.editar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btSetings(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.config)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Identical to btApagar apart from the method name.
    ''' </summary>
    Private Sub btDelete(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.eleminar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btLimpar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.limpar)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btSearch(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.search)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btPreView(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.preview)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btUpload(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.upload)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btPrint(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.print)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Shows the same refresh icon as Sync, but on a transparent 24x24 face, so ApplyDefaultStyles
    ''' has no white back colour to replace.
    ''' </summary>
    Private Sub btRecuperar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.refresh)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btHistorico(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.historico)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    Private Sub btDocs(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.docs)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
    ''' <summary>
    ''' Uses Stretch like btAdicionar, so the avatar icon is scaled to exactly 24x24 whatever its
    ''' proportions.
    ''' </summary>
    Private Sub btAvatar(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.avatar)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Manuais"
    ''' <summary>
    ''' Stretch layout at 24x24, unlike btManual, which uses Zoom on a wider face.
    ''' </summary>
    Private Sub btManualBook(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.manualbook)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
#End Region

#Region "Calender"

    Private Sub btCalender(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.calender)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export"

    Private Sub btExport(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.export)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Expand"

    Private Sub btExpand(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.expand)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Manual"

    ''' <summary>
    ''' The only icon preset wider than it is tall, at 50x24. Zoom scales the icon to fit inside
    ''' that face while keeping its proportions.
    ''' </summary>
    Private Sub btManual(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.manual)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(50, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export Excel"

    ''' <summary>
    ''' Sets no Size, so the button keeps whatever size it already had, and Stretch fills that whole
    ''' area with the excel icon. The pdf and word presets below follow the same pattern.
    ''' </summary>
    Private Sub btExcel(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.excel)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export Pdf"

    Private Sub btPdf(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.pdf)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export Word"

    Private Sub btWord(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.word)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Fotos"

    Private Sub btFoto(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.foto)
        c.BackgroundImageLayout = ImageLayout.Zoom
        c.Size = New System.Drawing.Size(24, 24)
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export ExcelBlock"
    ''' <summary>
    ''' Same pattern as btExcel with the excelBlock icon: the size is not set, so the icon stretches
    ''' over the button's existing bounds.
    ''' </summary>
    Private Sub btExcelBlock(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.excelBlock)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "Export PdfBlock"
    Private Sub btPdfBlock(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.pdfBlock)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
#End Region

#Region "Export WordBlock"
    Private Sub btWordBlock(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.wordBlock)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub
#End Region

#Region "PageExtensivo"
    ''' <summary>
    ''' Like the export presets, the filter presets leave the size unchanged and stretch their icon
    ''' across the button's current area.
    ''' </summary>
    Private Sub btFilterSet(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.filterSet)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

    Private Sub btFilterDelete(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.filterDelete)
        c.BackgroundImageLayout = ImageLayout.Stretch
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
    End Sub

#End Region

#Region "LoginBtn"
    ''' <summary>
    ''' Changes the layout to None without touching BackgroundImage. Any image already on the button
    ''' is then drawn at its own size from the top-left corner instead of being scaled. It also sets
    ''' black text on a transparent back colour and uses the same font as the text presets.
    ''' </summary>
    Private Sub btImagemText(ByVal c As Button)
        c.ForeColor = Drawing.Color.Black
        c.BackColor = Drawing.Color.Transparent
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        c.BackgroundImageLayout = ImageLayout.None
    End Sub


#End Region

End Class
