Partial Class formMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdStart As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrefix As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Grid As Janus.Windows.GridEX.GridEX
    Friend WithEvents spinInterval As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents chkLeadingZeros As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents spinDigits As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents chkOnlyEmpty As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkCountFullFields As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents txtSuffix As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents spinStartValue As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents ProgBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents lblstellig As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents comboActField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cmdGetMax As Janus.Windows.EditControls.UIButton
    Friend WithEvents optCurrentLookup As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optCurrentContact As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents VisualStyleManager1 As Janus.Windows.Common.VisualStyleManager
    Friend WithEvents optAllContacts As Janus.Windows.EditControls.UIRadioButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formMain))
        Dim JanusColorScheme1 As Janus.Windows.Common.JanusColorScheme = New Janus.Windows.Common.JanusColorScheme
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.optCurrentContact = New Janus.Windows.EditControls.UIRadioButton
        Me.optCurrentLookup = New Janus.Windows.EditControls.UIRadioButton
        Me.cmdGetMax = New Janus.Windows.EditControls.UIButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.comboActField = New Janus.Windows.EditControls.UIComboBox
        Me.lblstellig = New System.Windows.Forms.Label
        Me.ProgBar = New Janus.Windows.EditControls.UIProgressBar
        Me.spinStartValue = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Grid = New Janus.Windows.GridEX.GridEX
        Me.chkCountFullFields = New Janus.Windows.EditControls.UICheckBox
        Me.chkOnlyEmpty = New Janus.Windows.EditControls.UICheckBox
        Me.spinDigits = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.chkLeadingZeros = New Janus.Windows.EditControls.UICheckBox
        Me.spinInterval = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSuffix = New Janus.Windows.GridEX.EditControls.EditBox
        Me.txtPrefix = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdStart = New Janus.Windows.EditControls.UIButton
        Me.optAllContacts = New Janus.Windows.EditControls.UIRadioButton
        Me.VisualStyleManager1 = New Janus.Windows.Common.VisualStyleManager(Me.components)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiTab1
        '
        Me.UiTab1.FirstTabOffset = 3
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.PageBorder = Janus.Windows.UI.Tab.PageBorder.Rectangle
        Me.UiTab1.ShowTabs = False
        Me.UiTab1.Size = New System.Drawing.Size(656, 344)
        Me.UiTab1.TabIndex = 2
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.optCurrentContact)
        Me.UiTabPage1.Controls.Add(Me.optCurrentLookup)
        Me.UiTabPage1.Controls.Add(Me.cmdGetMax)
        Me.UiTabPage1.Controls.Add(Me.Label5)
        Me.UiTabPage1.Controls.Add(Me.comboActField)
        Me.UiTabPage1.Controls.Add(Me.lblstellig)
        Me.UiTabPage1.Controls.Add(Me.ProgBar)
        Me.UiTabPage1.Controls.Add(Me.spinStartValue)
        Me.UiTabPage1.Controls.Add(Me.Grid)
        Me.UiTabPage1.Controls.Add(Me.chkCountFullFields)
        Me.UiTabPage1.Controls.Add(Me.chkOnlyEmpty)
        Me.UiTabPage1.Controls.Add(Me.spinDigits)
        Me.UiTabPage1.Controls.Add(Me.chkLeadingZeros)
        Me.UiTabPage1.Controls.Add(Me.spinInterval)
        Me.UiTabPage1.Controls.Add(Me.Label4)
        Me.UiTabPage1.Controls.Add(Me.txtSuffix)
        Me.UiTabPage1.Controls.Add(Me.txtPrefix)
        Me.UiTabPage1.Controls.Add(Me.Label3)
        Me.UiTabPage1.Controls.Add(Me.Label2)
        Me.UiTabPage1.Controls.Add(Me.Label1)
        Me.UiTabPage1.Controls.Add(Me.cmdStart)
        Me.UiTabPage1.Controls.Add(Me.optAllContacts)
        Me.UiTabPage1.Location = New System.Drawing.Point(0, 0)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(656, 344)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "New Tab"
        '
        'optCurrentContact
        '
        Me.optCurrentContact.BackColor = System.Drawing.Color.Transparent
        Me.optCurrentContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCurrentContact.Location = New System.Drawing.Point(155, 8)
        Me.optCurrentContact.Name = "optCurrentContact"
        Me.optCurrentContact.Size = New System.Drawing.Size(128, 23)
        Me.optCurrentContact.TabIndex = 39
        Me.optCurrentContact.Text = "Current contact"
        Me.optCurrentContact.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'optCurrentLookup
        '
        Me.optCurrentLookup.BackColor = System.Drawing.Color.Transparent
        Me.optCurrentLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCurrentLookup.Location = New System.Drawing.Point(8, 7)
        Me.optCurrentLookup.Name = "optCurrentLookup"
        Me.optCurrentLookup.Size = New System.Drawing.Size(128, 23)
        Me.optCurrentLookup.TabIndex = 38
        Me.optCurrentLookup.Text = "Current lookup"
        Me.optCurrentLookup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cmdGetMax
        '
        Me.cmdGetMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetMax.Location = New System.Drawing.Point(216, 55)
        Me.cmdGetMax.Name = "cmdGetMax"
        Me.cmdGetMax.Size = New System.Drawing.Size(72, 22)
        Me.cmdGetMax.TabIndex = 37
        Me.cmdGetMax.Text = "Maximum"
        Me.cmdGetMax.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(396, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Act field :"
        '
        'comboActField
        '
        Me.comboActField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.comboActField.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboActField.Location = New System.Drawing.Point(396, 55)
        Me.comboActField.Name = "comboActField"
        Me.comboActField.Size = New System.Drawing.Size(170, 22)
        Me.comboActField.TabIndex = 35
        Me.comboActField.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'lblstellig
        '
        Me.lblstellig.BackColor = System.Drawing.Color.Transparent
        Me.lblstellig.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstellig.Location = New System.Drawing.Point(84, 159)
        Me.lblstellig.Name = "lblstellig"
        Me.lblstellig.Size = New System.Drawing.Size(64, 16)
        Me.lblstellig.TabIndex = 34
        Me.lblstellig.Text = "digits"
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(216, 320)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(432, 12)
        Me.ProgBar.TabIndex = 33
        Me.ProgBar.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'spinStartValue
        '
        Me.spinStartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spinStartValue.Location = New System.Drawing.Point(112, 55)
        Me.spinStartValue.Maximum = 1999999999
        Me.spinStartValue.Minimum = -1999999999
        Me.spinStartValue.Name = "spinStartValue"
        Me.spinStartValue.Size = New System.Drawing.Size(96, 22)
        Me.spinStartValue.TabIndex = 32
        Me.spinStartValue.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.spinStartValue.Value = 1
        Me.spinStartValue.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Grid
        '
        Me.Grid.AllowCardSizing = False
        Me.Grid.AllowColumnDrag = False
        Me.Grid.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.Grid.AutomaticSort = False
        Me.Grid.ColumnAutoResize = True
        Me.Grid.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.Grid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid.GroupByBoxVisible = False
        Me.Grid.Location = New System.Drawing.Point(215, 84)
        Me.Grid.Name = "Grid"
        Me.Grid.ScrollBars = Janus.Windows.GridEX.ScrollBars.None
        Me.Grid.Size = New System.Drawing.Size(432, 231)
        Me.Grid.TabIndex = 31
        Me.Grid.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'chkCountFullFields
        '
        Me.chkCountFullFields.BackColor = System.Drawing.Color.Transparent
        Me.chkCountFullFields.Enabled = False
        Me.chkCountFullFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCountFullFields.Location = New System.Drawing.Point(24, 212)
        Me.chkCountFullFields.Name = "chkCountFullFields"
        Me.chkCountFullFields.Size = New System.Drawing.Size(192, 24)
        Me.chkCountFullFields.TabIndex = 30
        Me.chkCountFullFields.Text = "Count filled fields too"
        Me.chkCountFullFields.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'chkOnlyEmpty
        '
        Me.chkOnlyEmpty.BackColor = System.Drawing.Color.Transparent
        Me.chkOnlyEmpty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOnlyEmpty.Location = New System.Drawing.Point(8, 188)
        Me.chkOnlyEmpty.Name = "chkOnlyEmpty"
        Me.chkOnlyEmpty.Size = New System.Drawing.Size(200, 24)
        Me.chkOnlyEmpty.TabIndex = 29
        Me.chkOnlyEmpty.Text = "Write only in empty fields"
        Me.chkOnlyEmpty.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'spinDigits
        '
        Me.spinDigits.Enabled = False
        Me.spinDigits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spinDigits.Location = New System.Drawing.Point(24, 156)
        Me.spinDigits.Minimum = 1
        Me.spinDigits.Name = "spinDigits"
        Me.spinDigits.Size = New System.Drawing.Size(56, 22)
        Me.spinDigits.TabIndex = 28
        Me.spinDigits.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.spinDigits.Value = 6
        Me.spinDigits.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'chkLeadingZeros
        '
        Me.chkLeadingZeros.BackColor = System.Drawing.Color.Transparent
        Me.chkLeadingZeros.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeadingZeros.Location = New System.Drawing.Point(8, 132)
        Me.chkLeadingZeros.Name = "chkLeadingZeros"
        Me.chkLeadingZeros.Size = New System.Drawing.Size(200, 24)
        Me.chkLeadingZeros.TabIndex = 27
        Me.chkLeadingZeros.Text = "Fill with leading zeros"
        Me.chkLeadingZeros.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'spinInterval
        '
        Me.spinInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spinInterval.Location = New System.Drawing.Point(72, 92)
        Me.spinInterval.Maximum = 1000000
        Me.spinInterval.Minimum = 1
        Me.spinInterval.Name = "spinInterval"
        Me.spinInterval.Size = New System.Drawing.Size(56, 22)
        Me.spinInterval.TabIndex = 26
        Me.spinInterval.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.spinInterval.Value = 1
        Me.spinInterval.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Interval :"
        '
        'txtSuffix
        '
        Me.txtSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSuffix.Location = New System.Drawing.Point(292, 55)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(96, 22)
        Me.txtSuffix.TabIndex = 23
        Me.txtSuffix.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtSuffix.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'txtPrefix
        '
        Me.txtPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrefix.Location = New System.Drawing.Point(8, 55)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(96, 22)
        Me.txtPrefix.TabIndex = 21
        Me.txtPrefix.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.txtPrefix.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(292, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Suffix :"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(112, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Startvalue :"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Prefix :"
        '
        'cmdStart
        '
        Me.cmdStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStart.Icon = CType(resources.GetObject("cmdStart.Icon"), System.Drawing.Icon)
        Me.cmdStart.Location = New System.Drawing.Point(576, 53)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Managed
        Me.cmdStart.Size = New System.Drawing.Size(72, 24)
        Me.cmdStart.TabIndex = 17
        Me.cmdStart.Text = "Start"
        Me.cmdStart.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        Me.cmdStart.VisualStyleManager = Me.VisualStyleManager1
        '
        'optAllContacts
        '
        Me.optAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.optAllContacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllContacts.Location = New System.Drawing.Point(302, 8)
        Me.optAllContacts.Name = "optAllContacts"
        Me.optAllContacts.Size = New System.Drawing.Size(128, 23)
        Me.optAllContacts.TabIndex = 40
        Me.optAllContacts.Text = "All contacts"
        Me.optAllContacts.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'VisualStyleManager1
        '
        JanusColorScheme1.HighlightTextColor = System.Drawing.SystemColors.HighlightText
        JanusColorScheme1.Name = "Scheme0"
        JanusColorScheme1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Blue
        JanusColorScheme1.OfficeCustomColor = System.Drawing.Color.Empty
        JanusColorScheme1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        Me.VisualStyleManager1.ColorSchemes.Add(JanusColorScheme1)
        '
        'formMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 342)
        Me.Controls.Add(Me.UiTab1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "formMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ActCounter 1.09"
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage1.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
