' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the enums, with the numeric values of their
' System.Windows.Forms namesakes, so a value converts to the WinForms property it is assigned to.
' The values that only Visual WebGUI has map to the nearest WinForms value.
Namespace Gizmox.WebGUI.Forms

    <Flags>
    Public Enum AnchorStyles
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum AutoValidate
        Inherit = -1
        Disable = 0
        EnablePreventFocusChange = 1
        EnableAllowFocusChange = 2
    End Enum

    ''' <summary>Solid and Dotted draw as a single line.</summary>
    Public Enum BorderStyle
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        ''' <summary>
        ''' Solid and Dotted share FixedSingle's value 1, so a test such as style =
        ''' BorderStyle.Solid is also true for FixedSingle and Dotted, and ToString cannot tell the
        ''' three apart, unlike Visual WebGUI, where they are separate styles.
        ''' </summary>
        Solid = 1
        Dotted = 1
    End Enum

    Public Enum CheckState
        Unchecked = 0
        Checked = 1
        Indeterminate = 2
    End Enum

    Public Enum ColumnHeaderStyle
        None = 0
        Nonclickable = 1
        Clickable = 2
    End Enum

    Public Enum ComboBoxStyle
        Simple = 0
        DropDown = 1
        DropDownList = 2
    End Enum

    Public Enum DataGridViewAutoSizeColumnMode
        NotSet = 0
        None = 1
        ColumnHeader = 2
        AllCellsExceptHeader = 4
        AllCells = 6
        DisplayedCellsExceptHeader = 8
        DisplayedCells = 10
        Fill = 16
    End Enum

    Public Enum DataGridViewCellBorderStyle
        Custom = 0
        [Single] = 1
        Raised = 2
        Sunken = 3
        None = 4
        SingleVertical = 5
        RaisedVertical = 6
        SunkenVertical = 7
        SingleHorizontal = 8
        RaisedHorizontal = 9
        SunkenHorizontal = 10
    End Enum

    Public Enum DataGridViewColumnHeadersHeightSizeMode
        EnableResizing = 0
        DisableResizing = 1
        AutoSize = 2
    End Enum

    Public Enum DataGridViewColumnSortMode
        NotSortable = 0
        Automatic = 1
        Programmatic = 2
    End Enum

    Public Enum DataGridViewContentAlignment
        NotSet = 0
        TopLeft = 1
        TopCenter = 2
        TopRight = 4
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
        BottomLeft = 256
        BottomCenter = 512
        BottomRight = 1024
    End Enum

    Public Enum DataGridViewImageCellLayout
        NotSet = 0
        Normal = 1
        Stretch = 2
        Zoom = 3
    End Enum

    Public Enum DataGridViewSelectionMode
        CellSelect = 0
        FullRowSelect = 1
        FullColumnSelect = 2
        RowHeaderSelect = 3
        ColumnHeaderSelect = 4
    End Enum

    Public Enum DataGridViewTriState
        NotSet = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum DateTimePickerFormat
        [Long] = 1
        [Short] = 2
        Time = 4
        Custom = 8
    End Enum

    Public Enum DockStyle
        None = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    Public Enum FlatStyle
        Flat = 0
        Popup = 1
        Standard = 2
        [System] = 3
    End Enum

    Public Enum FlowDirection
        LeftToRight = 0
        TopDown = 1
        RightToLeft = 2
        BottomUp = 3
    End Enum

    Public Enum FormBorderStyle
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        FixedDialog = 3
        Sizable = 4
        FixedToolWindow = 5
        SizableToolWindow = 6
    End Enum

    Public Enum FormStartPosition
        Manual = 0
        CenterScreen = 1
        WindowsDefaultLocation = 2
        WindowsDefaultBounds = 3
        CenterParent = 4
    End Enum

    Public Enum HorizontalAlignment
        Left = 0
        Right = 1
        Center = 2
    End Enum

    Public Enum ImageLayout
        None = 0
        Tile = 1
        Center = 2
        Stretch = 3
        Zoom = 4
    End Enum

    Public Enum PictureBoxSizeMode
        Normal = 0
        StretchImage = 1
        AutoSize = 2
        CenterImage = 3
        Zoom = 4
    End Enum

    Public Enum RightToLeft
        No = 0
        Yes = 1
        Inherit = 2
    End Enum

    Public Enum ScrollBars
        None = 0
        Horizontal = 1
        Vertical = 2
        Both = 3
    End Enum

    Public Enum SizeType
        AutoSize = 0
        Absolute = 1
        Percent = 2
    End Enum

    ''' <summary>What a list view column holds: text (Default), controls, or an information line.</summary>
    Public Enum ListViewColumnType
        [Default]
        Control
        Informational
        SCRIPT
    End Enum

    Public Enum ExtendedHorizontalAlignment
        Left
        Center
        Right
    End Enum

    ''' <summary>How a form is shown in the page; on the desktop every form is its own window.</summary>
    Public Enum FormStyle
        [Default]
        MDIChild
    End Enum

End Namespace
