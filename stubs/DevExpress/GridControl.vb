' Stand-in for the grid control library's GridControl, GridView and GridColumn (no registry
' serves that library). It shows the bound table through a Windows Forms DataGridView: row
' handles are the rows in display order, a field the table lacks keeps the values set for each
' data row, an unbound column asks CustomUnboundColumnData what to show, a header click sorts,
' and RowStyle colours the rows.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace Global.DevExpress.XtraGrid

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private m_MainView As GridView
        Private m_DataSource As Object
        Private m_DataMember As String = ""

        Public Sub New()
            Grid = New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .RowHeadersVisible = False, .Name = "Grid"}
            Controls.Add(Grid)
        End Sub

        ''' <summary>The Windows Forms grid that shows the rows.</summary>
        Public ReadOnly Property Grid As DataGridView

        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Property MainView As BaseView
            Get
                Return m_MainView
            End Get
            Set(value As BaseView)
                ' A view that is not a GridView leaves MainView Nothing here, while the library
                ' accepts any BaseView as the main view.
                m_MainView = TryCast(value, GridView)
                If m_MainView IsNot Nothing Then m_MainView.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                Rebind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_DataMember
            End Get
            Set(value As String)
                m_DataMember = value
                Rebind()
            End Set
        End Property

        ''' <summary>The table shown, Nothing until a source is set.</summary>
        Friend ReadOnly Property Table As DataTable
            Get
                Dim ds = TryCast(m_DataSource, DataSet)
                If ds IsNot Nothing Then Return If(String.IsNullOrEmpty(m_DataMember), Nothing, ds.Tables(m_DataMember))
                Return TryCast(m_DataSource, DataTable)
            End Get
        End Property

        Private Sub Rebind()
            ' Only a DataTable, or a DataSet with a named table, is shown; any other source,
            ' Nothing included, leaves the last binding on screen, unlike the library, which also
            ' binds lists and clears the grid on Nothing.
            If Table Is Nothing Then Return
            Grid.DataSource = Table.DefaultView
            If m_MainView IsNot Nothing Then m_MainView.LayoutChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_MainView IsNot Nothing Then m_MainView.LayoutChanged()
        End Sub

    End Class

End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base

    Public MustInherit Class BaseView
        Implements ISupportInitialize

        Public Property Name As String

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend MustOverride Sub LayoutChanged()
    End Class

End Namespace

Namespace Global.DevExpress.XtraGrid.Columns

    Public Class GridColumn
        Private m_FieldName As String = ""
        Private m_Visible As Boolean
        Private m_VisibleIndex As Integer = -1
        Private m_Width As Integer = 75
        Private m_ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem

        Friend View As GridView

        ''' <summary>
        ''' Changing Caption or Name does not rebuild the grid, so a header already shown keeps its
        ''' old text until the next layout change, unlike the library.
        ''' </summary>
        Public Property Name As String
        Public Property Caption As String
        Public Property UnboundType As DevExpress.Data.UnboundColumnType
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As New DevExpress.Utils.AppearanceObject

        Public Property FieldName As String
            Get
                Return m_FieldName
            End Get
            Set(value As String)
                m_FieldName = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                Changed()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return m_VisibleIndex
            End Get
            Set(value As Integer)
                m_VisibleIndex = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = value
                Changed()
            End Set
        End Property

        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return m_ColumnEdit
            End Get
            Set(value As DevExpress.XtraEditors.Repository.RepositoryItem)
                m_ColumnEdit = value
                Changed()
            End Set
        End Property

        Private Sub Changed()
            If View IsNot Nothing Then View.LayoutChanged()
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)

        Private ReadOnly m_View As GridView

        Friend Sub New(view As GridView)
            m_View = view
        End Sub

        Public Sub AddRange(columns As GridColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub

        ''' <summary>Adds a visible column for the field, shown last.</summary>
        Public Function AddVisible(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName, .Caption = fieldName, .Visible = True,
                .VisibleIndex = Items.Where(Function(x) x.Visible).Select(Function(x) x.VisibleIndex).DefaultIfEmpty(-1).Max + 1}
            Add(c)
            Return c
        End Function

        ''' <summary>
        ''' Only adding a column triggers a new layout, so a removed or cleared column stays on
        ''' screen until the next layout change, unlike the library.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = m_View
            MyBase.InsertItem(index, item)
            m_View.LayoutChanged()
        End Sub
    End Class

End Namespace
