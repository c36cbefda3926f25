Partial Class VehicleUserDataGrid
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form-Designer generated code "

    ' Component overrides dispose to clean up the Component List.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Win Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.VehicleDataGrid1 = New VehicleDataGrid
        Me.styleVehicle = New System.Windows.Forms.DataGridTableStyle
        Me.columnVehicleVehicleID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnVehicleCarPlate = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnVehicleVehicleModel = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnVehicleVehicleNote = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnVehicleVehicleCapacity = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnVehicleVehicleInactive = New System.Windows.Forms.DataGridBoolColumn
        CType(Me.VehicleDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VehicleDataGrid1
        '
        Me.VehicleDataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.VehicleDataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.VehicleDataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.VehicleDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.VehicleDataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.VehicleDataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.VehicleDataGrid1.CreateTableStyles = False
        Me.VehicleDataGrid1.DataMember = ""
        Me.VehicleDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VehicleDataGrid1.FillAtStartup = False
        Me.VehicleDataGrid1.FlatMode = True
        Me.VehicleDataGrid1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.VehicleDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.VehicleDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
        Me.VehicleDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.VehicleDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.VehicleDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.VehicleDataGrid1.LinkColor = System.Drawing.Color.Teal
        Me.VehicleDataGrid1.Location = New System.Drawing.Point(0, 0)
        Me.VehicleDataGrid1.Name = "VehicleDataGrid1"
        Me.VehicleDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.VehicleDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.VehicleDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.VehicleDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.VehicleDataGrid1.Size = New System.Drawing.Size(512, 324)
        Me.VehicleDataGrid1.TabIndex = 0
        Me.VehicleDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleVehicle})
        Me.VehicleDataGrid1.Tag = "Vehicle"
        '
        'styleVehicle
        '
        Me.styleVehicle.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.styleVehicle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.styleVehicle.DataGrid = Me.VehicleDataGrid1
        Me.styleVehicle.ForeColor = System.Drawing.Color.MidnightBlue
        Me.styleVehicle.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnVehicleVehicleID, Me.columnVehicleCarPlate, Me.columnVehicleVehicleModel, Me.columnVehicleVehicleNote, Me.columnVehicleVehicleCapacity, Me.columnVehicleVehicleInactive})
        Me.styleVehicle.GridLineColor = System.Drawing.Color.DarkGray
        Me.styleVehicle.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.styleVehicle.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.styleVehicle.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleVehicle.LinkColor = System.Drawing.Color.Teal
        Me.styleVehicle.MappingName = "Vehicle"
        Me.styleVehicle.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.styleVehicle.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        '
        'columnVehicleVehicleID
        '
        Me.columnVehicleVehicleID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnVehicleVehicleID.Format = ""
        Me.columnVehicleVehicleID.FormatInfo = Nothing
        Me.columnVehicleVehicleID.HeaderText = "ID"
        Me.columnVehicleVehicleID.MappingName = "VehicleID"
        Me.columnVehicleVehicleID.Width = 32
        '
        'columnVehicleCarPlate
        '
        Me.columnVehicleCarPlate.Format = ""
        Me.columnVehicleCarPlate.FormatInfo = Nothing
        Me.columnVehicleCarPlate.HeaderText = "Car Plate"
        Me.columnVehicleCarPlate.MappingName = "CarPlate"
        Me.columnVehicleCarPlate.Width = 160
        '
        'columnVehicleVehicleModel
        '
        Me.columnVehicleVehicleModel.Format = ""
        Me.columnVehicleVehicleModel.FormatInfo = Nothing
        Me.columnVehicleVehicleModel.HeaderText = "Vehicle Model"
        Me.columnVehicleVehicleModel.MappingName = "VehicleModel"
        Me.columnVehicleVehicleModel.Width = 160
        '
        'columnVehicleVehicleNote
        '
        Me.columnVehicleVehicleNote.Format = ""
        Me.columnVehicleVehicleNote.FormatInfo = Nothing
        Me.columnVehicleVehicleNote.HeaderText = "Vehicle Note"
        Me.columnVehicleVehicleNote.MappingName = "VehicleNote"
        Me.columnVehicleVehicleNote.Width = 120
        '
        'columnVehicleVehicleCapacity
        '
        Me.columnVehicleVehicleCapacity.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnVehicleVehicleCapacity.Format = ""
        Me.columnVehicleVehicleCapacity.FormatInfo = Nothing
        Me.columnVehicleVehicleCapacity.HeaderText = "Capacity"
        Me.columnVehicleVehicleCapacity.MappingName = "VehicleCapacity"
        Me.columnVehicleVehicleCapacity.Width = 96
        '
        'columnVehicleVehicleInactive
        '
        Me.columnVehicleVehicleInactive.FalseValue = False
        Me.columnVehicleVehicleInactive.HeaderText = "Inactive"
        Me.columnVehicleVehicleInactive.MappingName = "VehicleInactive"
        Me.columnVehicleVehicleInactive.NullValue = System.Convert.DBNull
        Me.columnVehicleVehicleInactive.TrueValue = True
        Me.columnVehicleVehicleInactive.Width = 64
        '
        'VehicleUserDataGrid
        '
        Me.Controls.Add(Me.VehicleDataGrid1)
        Me.Name = "VehicleUserDataGrid"
        Me.Size = New System.Drawing.Size(512, 324)
        CType(Me.VehicleDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Private VehicleDataGrid1 As VehicleDataGrid

    Private styleVehicle As System.Windows.Forms.DataGridTableStyle
    Private columnVehicleVehicleID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnVehicleCarPlate As System.Windows.Forms.DataGridTextBoxColumn
    Private columnVehicleVehicleModel As System.Windows.Forms.DataGridTextBoxColumn
    Private columnVehicleVehicleNote As System.Windows.Forms.DataGridTextBoxColumn
    Private columnVehicleVehicleCapacity As System.Windows.Forms.DataGridTextBoxColumn
    Private columnVehicleVehicleInactive As System.Windows.Forms.DataGridBoolColumn

End Class
