Partial Class SuburbSearchUserDataGrid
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
        Me.SuburbSearchDataGrid1 = New SelveDor.Components.SuburbSearchDataGrid
        Me.styleSuburb = New System.Windows.Forms.DataGridTableStyle
        Me.columnSuburbSuburbID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnSuburbSuburbName = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnSuburbSuburbPostcode = New System.Windows.Forms.DataGridTextBoxColumn
        CType(Me.SuburbSearchDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuburbSearchDataGrid1
        '
        Me.SuburbSearchDataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.SuburbSearchDataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SuburbSearchDataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.SuburbSearchDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SuburbSearchDataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.SuburbSearchDataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.SuburbSearchDataGrid1.CreateTableStyles = False
        Me.SuburbSearchDataGrid1.DataMember = ""
        Me.SuburbSearchDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuburbSearchDataGrid1.FillAtStartup = False
        Me.SuburbSearchDataGrid1.FlatMode = True
        Me.SuburbSearchDataGrid1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.SuburbSearchDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SuburbSearchDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
        Me.SuburbSearchDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.SuburbSearchDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SuburbSearchDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.SuburbSearchDataGrid1.LinkColor = System.Drawing.Color.Teal
        Me.SuburbSearchDataGrid1.Location = New System.Drawing.Point(0, 0)
        Me.SuburbSearchDataGrid1.Name = "SuburbSearchDataGrid1"
        Me.SuburbSearchDataGrid1.ParametertxtSearchSuburb = ""
        Me.SuburbSearchDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.SuburbSearchDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.SuburbSearchDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.SuburbSearchDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.SuburbSearchDataGrid1.Size = New System.Drawing.Size(512, 324)
        Me.SuburbSearchDataGrid1.TabIndex = 0
        Me.SuburbSearchDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleSuburb})
        Me.SuburbSearchDataGrid1.Tag = "Suburb"
        '
        'styleSuburb
        '
        Me.styleSuburb.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.styleSuburb.BackColor = System.Drawing.Color.WhiteSmoke
        Me.styleSuburb.DataGrid = Me.SuburbSearchDataGrid1
        Me.styleSuburb.ForeColor = System.Drawing.Color.MidnightBlue
        Me.styleSuburb.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnSuburbSuburbID, Me.columnSuburbSuburbName, Me.columnSuburbSuburbPostcode})
        Me.styleSuburb.GridLineColor = System.Drawing.Color.DarkGray
        Me.styleSuburb.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.styleSuburb.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.styleSuburb.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleSuburb.LinkColor = System.Drawing.Color.Teal
        Me.styleSuburb.MappingName = "Suburb"
        Me.styleSuburb.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.styleSuburb.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        '
        'columnSuburbSuburbID
        '
        Me.columnSuburbSuburbID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnSuburbSuburbID.Format = ""
        Me.columnSuburbSuburbID.FormatInfo = Nothing
        Me.columnSuburbSuburbID.HeaderText = "Suburb ID"
        Me.columnSuburbSuburbID.MappingName = "SuburbID"
        Me.columnSuburbSuburbID.ReadOnly = True
        Me.columnSuburbSuburbID.Width = 0
        '
        'columnSuburbSuburbName
        '
        Me.columnSuburbSuburbName.Format = ""
        Me.columnSuburbSuburbName.FormatInfo = Nothing
        Me.columnSuburbSuburbName.HeaderText = "Suburb Name"
        Me.columnSuburbSuburbName.MappingName = "SuburbName"
        Me.columnSuburbSuburbName.ReadOnly = True
        Me.columnSuburbSuburbName.Width = 400
        '
        'columnSuburbSuburbPostcode
        '
        Me.columnSuburbSuburbPostcode.Format = ""
        Me.columnSuburbSuburbPostcode.FormatInfo = Nothing
        Me.columnSuburbSuburbPostcode.HeaderText = "Suburb Postcode"
        Me.columnSuburbSuburbPostcode.MappingName = "SuburbPostcode"
        Me.columnSuburbSuburbPostcode.ReadOnly = True
        Me.columnSuburbSuburbPostcode.Width = 120
        '
        'SuburbSearchUserDataGrid
        '
        Me.Controls.Add(Me.SuburbSearchDataGrid1)
        Me.Name = "SuburbSearchUserDataGrid"
        Me.Size = New System.Drawing.Size(512, 324)
        CType(Me.SuburbSearchDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Private SuburbSearchDataGrid1 As SuburbSearchDataGrid

    Private styleSuburb As System.Windows.Forms.DataGridTableStyle
    Private columnSuburbSuburbID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnSuburbSuburbName As System.Windows.Forms.DataGridTextBoxColumn
    Private columnSuburbSuburbPostcode As System.Windows.Forms.DataGridTextBoxColumn

End Class
