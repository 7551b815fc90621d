' Stand-in for the grid control library's option, appearance, editor and enum types: only
' the members the forms set. They are kept; Editable and RowHeight shape the grid.

Namespace Global.DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class AppearanceObject
        Public Property Font As Font
        Public Property FontSizeDelta As Integer
        ''' <summary>
        ''' Only RowStyle's BackColor and a column's Font, Options.UseFont and FontSizeDelta are
        ''' read; cell and header BackColor are ignored, unlike the library.
        ''' </summary>
        Public Property BackColor As Color = Color.Empty
        Public ReadOnly Property Options As New AppearanceOptions
    End Class
End Namespace

Namespace Global.DevExpress.Data
    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        Squeeze
    End Enum
End Namespace

Namespace Global.DevExpress.XtraEditors.Repository
    Public Class RepositoryItem
    End Class

    ''' <summary>Shows a column's values as pictures.</summary>
    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Public Property SizeMode As DevExpress.XtraEditors.Controls.PictureSizeMode
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
    Public Enum ScrollVisibility
        Never
        Auto
        Always
    End Enum

    Public Class CustomColumnDataEventArgs
        Inherits EventArgs
        Public Sub New(column As DevExpress.XtraGrid.Columns.GridColumn, listSourceRowIndex As Integer, value As Object)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.Value = value
        End Sub
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property IsGetData As Boolean = True
        Public Property Value As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
    Public Enum GridFindPanelLocation
        [Default]
        GroupPanel
        Panel
    End Enum

    Public Class OptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    Public Class OptionsFind
        Public Property AlwaysVisible As Boolean
        Public Property FindPanelLocation As GridFindPanelLocation
    End Class

    Public Class OptionsMenu
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class OptionsView
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ColumnHeaderAutoHeight As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowGroupPanel As Boolean = True
    End Class

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property HighPriority As Boolean
    End Class
End Namespace
