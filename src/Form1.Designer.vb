<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Airborne As System.Windows.Forms.CheckBox
    Friend WithEvents Ground As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Disable As System.Windows.Forms.CheckBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Minimo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents target As System.Windows.Forms.NumericUpDown
    Friend WithEvents Refrescamiento As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Diferencia As System.Windows.Forms.NumericUpDown
    Friend WithEvents Conflict1 As System.Windows.Forms.Timer
    Friend WithEvents Conflict2 As System.Windows.Forms.Timer
    Friend WithEvents Conflict3 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Filter As System.Windows.Forms.ComboBox
    Friend WithEvents Nomove As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Reduced As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.DataGrid2 = New System.Windows.Forms.DataGrid()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel()
        Me.Airborne = New System.Windows.Forms.CheckBox()
        Me.Ground = New System.Windows.Forms.CheckBox()
        Me.Disable = New System.Windows.Forms.CheckBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Minimo = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.target = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Refrescamiento = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Diferencia = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Conflict1 = New System.Windows.Forms.Timer(Me.components)
        Me.Conflict2 = New System.Windows.Forms.Timer(Me.components)
        Me.Conflict3 = New System.Windows.Forms.Timer(Me.components)
        Me.Filter = New System.Windows.Forms.ComboBox()
        Me.Nomove = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Reduced = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Minimo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.target, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Refrescamiento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Diferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nomove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Reduced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem6})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        Me.MenuItem1.Text = "&File"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "&Exit"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem5})
        Me.MenuItem3.Text = "Flight &Simulator"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "&Connect"
        '
        'MenuItem5
        '
        Me.MenuItem5.Enabled = False
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "&Retrieve Data"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem12, Me.MenuItem10, Me.MenuItem11})
        Me.MenuItem6.Text = "&Help"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "&Readme"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "&Support Forum"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = " FSAIS &Web"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 3
        Me.MenuItem12.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Text = "&Flightsimmer.com"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "&Project AI"
        '
        'DataGrid1
        '
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(8, 24)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(920, 304)
        Me.DataGrid1.TabIndex = 26
        '
        'DataGrid2
        '
        Me.DataGrid2.DataMember = ""
        Me.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid2.Location = New System.Drawing.Point(280, 352)
        Me.DataGrid2.Name = "DataGrid2"
        Me.DataGrid2.Size = New System.Drawing.Size(648, 152)
        Me.DataGrid2.TabIndex = 27
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 507)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(942, 22)
        Me.StatusBar1.TabIndex = 28
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Width = 500
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Width = 250
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel3.Width = 10
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel4.Width = 10
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel5.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel5.Width = 10
        '
        'Airborne
        '
        Me.Airborne.Location = New System.Drawing.Point(8, 360)
        Me.Airborne.Name = "Airborne"
        Me.Airborne.TabIndex = 29
        Me.Airborne.Text = "Airborne"
        '
        'Ground
        '
        Me.Ground.Location = New System.Drawing.Point(8, 384)
        Me.Ground.Name = "Ground"
        Me.Ground.TabIndex = 30
        Me.Ground.Text = "Ground"
        '
        'Disable
        '
        Me.Disable.Location = New System.Drawing.Point(8, 408)
        Me.Disable.Name = "Disable"
        Me.Disable.TabIndex = 34
        Me.Disable.Text = "Disable"
        '
        'Timer2
        '
        '
        'Minimo
        '
        Me.Minimo.Location = New System.Drawing.Point(232, 360)
        Me.Minimo.Name = "Minimo"
        Me.Minimo.Size = New System.Drawing.Size(40, 20)
        Me.Minimo.TabIndex = 36
        Me.Minimo.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(112, 360)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Min Separation (nm):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(88, 384)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Desired Separation (nm):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'target
        '
        Me.target.Location = New System.Drawing.Point(232, 384)
        Me.target.Name = "target"
        Me.target.Size = New System.Drawing.Size(40, 20)
        Me.target.TabIndex = 39
        Me.target.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(120, 408)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Refresh rate (s):"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Refrescamiento
        '
        Me.Refrescamiento.Location = New System.Drawing.Point(232, 408)
        Me.Refrescamiento.Name = "Refrescamiento"
        Me.Refrescamiento.Size = New System.Drawing.Size(40, 20)
        Me.Refrescamiento.TabIndex = 41
        Me.Refrescamiento.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Explorer:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(280, 336)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 16)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Conflicts:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 336)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 16)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Settings:"
        '
        'Diferencia
        '
        Me.Diferencia.Location = New System.Drawing.Point(232, 432)
        Me.Diferencia.Name = "Diferencia"
        Me.Diferencia.Size = New System.Drawing.Size(40, 20)
        Me.Diferencia.TabIndex = 46
        Me.Diferencia.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(104, 432)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "Heading difference °:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Conflict1
        '
        '
        'Conflict2
        '
        '
        'Conflict3
        '
        '
        'Filter
        '
        Me.Filter.Location = New System.Drawing.Point(8, 448)
        Me.Filter.Name = "Filter"
        Me.Filter.Size = New System.Drawing.Size(88, 21)
        Me.Filter.TabIndex = 47
        '
        'Nomove
        '
        Me.Nomove.Location = New System.Drawing.Point(232, 456)
        Me.Nomove.Name = "Nomove"
        Me.Nomove.Size = New System.Drawing.Size(40, 20)
        Me.Nomove.TabIndex = 49
        Me.Nomove.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(104, 456)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "No move zone (nm):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Reduced
        '
        Me.Reduced.Location = New System.Drawing.Point(232, 480)
        Me.Reduced.Name = "Reduced"
        Me.Reduced.Size = New System.Drawing.Size(40, 20)
        Me.Reduced.TabIndex = 51
        Me.Reduced.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(32, 480)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(192, 16)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Reduced separation zone start (nm):"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 432)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Filter:"
        '
        'Form1
        '
        Me.AccessibleName = "FSTrace"
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(942, 529)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Reduced)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Nomove)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Filter)
        Me.Controls.Add(Me.Diferencia)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Refrescamiento)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.target)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Minimo)
        Me.Controls.Add(Me.Disable)
        Me.Controls.Add(Me.Ground)
        Me.Controls.Add(Me.Airborne)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.DataGrid2)
        Me.Controls.Add(Me.DataGrid1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "F.S. AI Separation"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Minimo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.target, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Refrescamiento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Diferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nomove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Reduced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
