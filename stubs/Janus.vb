' Stand-in for the Janus Windows Forms controls (outside code, not to be had here).
' Each control hands on to the matching Windows Forms control; the style settings the designer
' files make are kept and have no effect.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Janus.Windows.Common
    Public Enum VisualStyle
        Standard
        Office2007
    End Enum

    Public Enum OfficeColorScheme
        Blue
    End Enum

    Public Class JanusColorScheme
        Public Property HighlightTextColor As Color
        Public Property Name As String
        Public Property OfficeColorScheme As OfficeColorScheme
        Public Property OfficeCustomColor As Color
        Public Property VisualStyle As VisualStyle
    End Class

    Public Class VisualStyleManager
        Inherits Component

        Public ReadOnly Property ColorSchemes As New List(Of JanusColorScheme)

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
    End Class
End Namespace

Namespace Janus.Windows.UI
    Public Enum VisualStyle
        Standard
        Office2007
        OfficeXP
    End Enum

    Public Enum OfficeColorScheme
        Managed
    End Enum
End Namespace

Namespace Janus.Windows.UI.Tab
    Public Enum PageBorder
        None
        Rectangle
    End Enum

    Public Enum TabVisualStyle
        Standard
        Office2003
    End Enum

    Public Class UITabPage
        Inherits TabPage
    End Class

    ''' <summary>A TabControl; without tabs shown the pages fill the whole control.</summary>
    Public Class UITab
        Inherits TabControl
        Implements ISupportInitialize

        Public Property FirstTabOffset As Integer
        Public Property PageBorder As PageBorder
        Public Property VisualStyle As TabVisualStyle

        Public Property ShowTabs As Boolean
            Get
                Return Appearance = TabAppearance.Normal
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    Appearance = TabAppearance.Normal
                    SizeMode = TabSizeMode.Normal
                Else
                    Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Janus.Windows.EditControls
    Public Enum ComboStyle
        Combo
        DropDownList
    End Enum

    Public Class UIButton
        Inherits Button

        Public Property OfficeColorScheme As Janus.Windows.UI.OfficeColorScheme
        Public Property VisualStyle As Janus.Windows.UI.VisualStyle
        Public Property VisualStyleManager As Janus.Windows.Common.VisualStyleManager
        Private _Icon As Icon

        Public Property Icon As Icon
            Get
                Return _Icon
            End Get
            Set(ByVal value As Icon)
                _Icon = value
                Image = If(value Is Nothing, Nothing, value.ToBitmap())
                ImageAlign = ContentAlignment.MiddleLeft
            End Set
        End Property
    End Class

    Public Class UICheckBox
        Inherits CheckBox

        Public Property VisualStyle As Janus.Windows.UI.VisualStyle
    End Class

    Public Class UIRadioButton
        Inherits RadioButton

        Public Property VisualStyle As Janus.Windows.UI.VisualStyle
    End Class

    Public Class UIProgressBar
        Inherits ProgressBar

        Public Property VisualStyle As Janus.Windows.UI.VisualStyle
    End Class

    ''' <summary>An entry of UIComboBox: shows Text, stands for Value.</summary>
    Public Class UIComboBoxItem
        Public Property Text As String
        Public Property Value As Object

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class UIComboBoxItemCollection
        Private ReadOnly Combo As ComboBox

        Friend Sub New(ByVal combo As ComboBox)
            Me.Combo = combo
        End Sub

        Public Sub Add(ByVal text As String, ByVal value As Object)
            Combo.Items.Add(New UIComboBoxItem With {.Text = text, .Value = value})
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Combo.Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UIComboBoxItem
            Get
                Return Combo.Items(index)
            End Get
        End Property
    End Class

    ''' <summary>A ComboBox whose SelectedValue is the value given to Items.Add.</summary>
    Public Class UIComboBox
        Inherits ComboBox

        Public Property VisualStyle As Janus.Windows.UI.VisualStyle
        Public Property AutoComplete As Boolean
        Private ReadOnly _Items As UIComboBoxItemCollection

        Public Sub New()
            _Items = New UIComboBoxItemCollection(Me)
        End Sub

        Public Shadows ReadOnly Property Items As UIComboBoxItemCollection
            Get
                Return _Items
            End Get
        End Property

        Public Property ComboStyle As ComboStyle
            Get
                Return If(DropDownStyle = ComboBoxStyle.DropDownList, ComboStyle.DropDownList, ComboStyle.Combo)
            End Get
            Set(ByVal value As ComboStyle)
                DropDownStyle = If(value = ComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows Property SelectedValue As Object
            Get
                Dim item As UIComboBoxItem = TryCast(SelectedItem, UIComboBoxItem)
                Return If(item Is Nothing, Nothing, item.Value)
            End Get
            Set(ByVal value As Object)
                SelectedIndex = -1
                For i As Integer = 0 To _Items.Count - 1
                    If Object.Equals(_Items(i).Value, value) Then SelectedIndex = i
                Next
            End Set
        End Property
    End Class
End Namespace

Namespace Janus.Windows.GridEX
    Public Enum VisualStyle
        Standard
        Office2007
    End Enum

    Public Enum TextAlignment
        Near
        Far
    End Enum

    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum ButtonAppearance
        Regular
    End Enum

    Public Enum ScrollBars
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Class EditorsControlStyle
        Public Property ButtonAppearance As ButtonAppearance
    End Class

    ''' <summary>A DataGridView; RetrieveStructure makes a column for each column of the bound table.</summary>
    Public Class GridEX
        Inherits DataGridView

        Public Property AllowCardSizing As Boolean
        Public Property AutomaticSort As Boolean
        Public Property GroupByBoxVisible As Boolean
        Public Property VisualStyle As VisualStyle
        Public ReadOnly Property EditorsControlStyle As New EditorsControlStyle

        Public Sub New()
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            RowHeadersVisible = False
            RowTemplate.Height = 18
        End Sub

        Public Property AllowColumnDrag As Boolean
            Get
                Return AllowUserToOrderColumns
            End Get
            Set(ByVal value As Boolean)
                AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AllowEdit As InheritableBoolean
            Get
                Return If([ReadOnly], InheritableBoolean.False, InheritableBoolean.True)
            End Get
            Set(ByVal value As InheritableBoolean)
                [ReadOnly] = (value = InheritableBoolean.False)
            End Set
        End Property

        Public Property ColumnAutoResize As Boolean
            Get
                Return AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End Get
            Set(ByVal value As Boolean)
                AutoSizeColumnsMode = If(value, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        Public Shadows Property ScrollBars As ScrollBars
            Get
                Return CType(MyBase.ScrollBars, ScrollBars)
            End Get
            Set(ByVal value As ScrollBars)
                MyBase.ScrollBars = CType(value, Global.System.Windows.Forms.ScrollBars)
            End Set
        End Property

        ''' <summary>
        ''' Only a DataTable set directly as DataSource gives columns here; any other source, such
        ''' as a DataView or a list of objects, leaves the grid with no columns, whereas the real
        ''' GridEX reads the structure of those sources too.
        ''' </summary>
        Public Sub RetrieveStructure()
            Columns.Clear()
            Dim table As DataTable = TryCast(DataSource, DataTable)
            If table Is Nothing Then Return
            For Each column As DataColumn In table.Columns
                Columns.Add(New DataGridViewTextBoxColumn With {.Name = column.ColumnName, .HeaderText = column.ColumnName, .DataPropertyName = column.ColumnName})
            Next
        End Sub
    End Class
End Namespace

Namespace Janus.Windows.GridEX.EditControls
    Public Class EditBox
        Inherits TextBox

        Public Property VisualStyle As VisualStyle

        Public Property TextAlignment As TextAlignment
    End Class

    Public Class IntegerUpDown
        Inherits NumericUpDown

        Public Property VisualStyle As VisualStyle

        Public Property TextAlignment As TextAlignment
    End Class
End Namespace
