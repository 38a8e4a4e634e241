Imports System.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.crystalReportViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.SelectReport = New System.Windows.Forms.ComboBox
        Me.txtFromDate = New System.Windows.Forms.TextBox
        Me.txtToDate = New System.Windows.Forms.TextBox
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SelectDB = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me._TextPN_6 = New System.Windows.Forms.TextBox
        Me._TextPN_17 = New System.Windows.Forms.TextBox
        Me._TextPN_18 = New System.Windows.Forms.TextBox
        Me._TextPN_29 = New System.Windows.Forms.TextBox
        Me._TextPN_30 = New System.Windows.Forms.TextBox
        Me._TextPN_7 = New System.Windows.Forms.TextBox
        Me._TextPN_32 = New System.Windows.Forms.TextBox
        Me._TextPN_33 = New System.Windows.Forms.TextBox
        Me._TextPN_13 = New System.Windows.Forms.TextBox
        Me._TextPN_5 = New System.Windows.Forms.TextBox
        Me._TextPN_31 = New System.Windows.Forms.TextBox
        Me._TextPN_25 = New System.Windows.Forms.TextBox
        Me._TextPN_20 = New System.Windows.Forms.TextBox
        Me._TextPN_22 = New System.Windows.Forms.TextBox
        Me._TextPN_2 = New System.Windows.Forms.TextBox
        Me._TextPN_27 = New System.Windows.Forms.TextBox
        Me._TextPN_28 = New System.Windows.Forms.TextBox
        Me._TextPN_19 = New System.Windows.Forms.TextBox
        Me._TextPN_10 = New System.Windows.Forms.TextBox
        Me._TextPN_26 = New System.Windows.Forms.TextBox
        Me._TextPN_24 = New System.Windows.Forms.TextBox
        Me._TextPN_4 = New System.Windows.Forms.TextBox
        Me._TextPN_23 = New System.Windows.Forms.TextBox
        Me._TextPN_15 = New System.Windows.Forms.TextBox
        Me._TextPN_8 = New System.Windows.Forms.TextBox
        Me._TextPN_11 = New System.Windows.Forms.TextBox
        Me._TextPN_21 = New System.Windows.Forms.TextBox
        Me._TextPN_3 = New System.Windows.Forms.TextBox
        Me._TextPN_14 = New System.Windows.Forms.TextBox
        Me._TextPN_16 = New System.Windows.Forms.TextBox
        Me._TextPN_12 = New System.Windows.Forms.TextBox
        Me._TextPN_9 = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'crystalReportViewer
        '
        Me.crystalReportViewer.AccessibleDescription = resources.GetString("crystalReportViewer.AccessibleDescription")
        Me.crystalReportViewer.AccessibleName = resources.GetString("crystalReportViewer.AccessibleName")
        Me.crystalReportViewer.ActiveViewIndex = -1
        Me.crystalReportViewer.Anchor = CType(resources.GetObject("crystalReportViewer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.crystalReportViewer.AutoScroll = CType(resources.GetObject("crystalReportViewer.AutoScroll"), Boolean)
        Me.crystalReportViewer.AutoScrollMargin = CType(resources.GetObject("crystalReportViewer.AutoScrollMargin"), System.Drawing.Size)
        Me.crystalReportViewer.AutoScrollMinSize = CType(resources.GetObject("crystalReportViewer.AutoScrollMinSize"), System.Drawing.Size)
        Me.crystalReportViewer.BackgroundImage = CType(resources.GetObject("crystalReportViewer.BackgroundImage"), System.Drawing.Image)
        Me.crystalReportViewer.DisplayBackgroundEdge = CType(resources.GetObject("crystalReportViewer.DisplayBackgroundEdge"), Boolean)
        Me.crystalReportViewer.DisplayGroupTree = CType(resources.GetObject("crystalReportViewer.DisplayGroupTree"), Boolean)
        Me.crystalReportViewer.DisplayToolbar = CType(resources.GetObject("crystalReportViewer.DisplayToolbar"), Boolean)
        Me.crystalReportViewer.Dock = CType(resources.GetObject("crystalReportViewer.Dock"), System.Windows.Forms.DockStyle)
        Me.crystalReportViewer.Enabled = CType(resources.GetObject("crystalReportViewer.Enabled"), Boolean)
        Me.crystalReportViewer.EnableDrillDown = CType(resources.GetObject("crystalReportViewer.EnableDrillDown"), Boolean)
        Me.crystalReportViewer.Font = CType(resources.GetObject("crystalReportViewer.Font"), System.Drawing.Font)
        Me.crystalReportViewer.ImeMode = CType(resources.GetObject("crystalReportViewer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.crystalReportViewer.Location = CType(resources.GetObject("crystalReportViewer.Location"), System.Drawing.Point)
        Me.crystalReportViewer.Name = "crystalReportViewer"
        Me.crystalReportViewer.ReportSource = Nothing
        Me.crystalReportViewer.RightToLeft = CType(resources.GetObject("crystalReportViewer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.crystalReportViewer.ShowCloseButton = CType(resources.GetObject("crystalReportViewer.ShowCloseButton"), Boolean)
        Me.crystalReportViewer.ShowExportButton = CType(resources.GetObject("crystalReportViewer.ShowExportButton"), Boolean)
        Me.crystalReportViewer.ShowGotoPageButton = CType(resources.GetObject("crystalReportViewer.ShowGotoPageButton"), Boolean)
        Me.crystalReportViewer.ShowGroupTreeButton = CType(resources.GetObject("crystalReportViewer.ShowGroupTreeButton"), Boolean)
        Me.crystalReportViewer.ShowPageNavigateButtons = CType(resources.GetObject("crystalReportViewer.ShowPageNavigateButtons"), Boolean)
        Me.crystalReportViewer.ShowPrintButton = CType(resources.GetObject("crystalReportViewer.ShowPrintButton"), Boolean)
        Me.crystalReportViewer.ShowRefreshButton = CType(resources.GetObject("crystalReportViewer.ShowRefreshButton"), Boolean)
        Me.crystalReportViewer.ShowTextSearchButton = CType(resources.GetObject("crystalReportViewer.ShowTextSearchButton"), Boolean)
        Me.crystalReportViewer.ShowZoomButton = CType(resources.GetObject("crystalReportViewer.ShowZoomButton"), Boolean)
        Me.crystalReportViewer.Size = CType(resources.GetObject("crystalReportViewer.Size"), System.Drawing.Size)
        Me.crystalReportViewer.TabIndex = CType(resources.GetObject("crystalReportViewer.TabIndex"), Integer)
        Me.crystalReportViewer.Visible = CType(resources.GetObject("crystalReportViewer.Visible"), Boolean)
        '
        'SelectReport
        '
        Me.SelectReport.AccessibleDescription = resources.GetString("SelectReport.AccessibleDescription")
        Me.SelectReport.AccessibleName = resources.GetString("SelectReport.AccessibleName")
        Me.SelectReport.Anchor = CType(resources.GetObject("SelectReport.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SelectReport.BackgroundImage = CType(resources.GetObject("SelectReport.BackgroundImage"), System.Drawing.Image)
        Me.SelectReport.Dock = CType(resources.GetObject("SelectReport.Dock"), System.Windows.Forms.DockStyle)
        Me.SelectReport.DropDownWidth = 328
        Me.SelectReport.Enabled = CType(resources.GetObject("SelectReport.Enabled"), Boolean)
        Me.SelectReport.Font = CType(resources.GetObject("SelectReport.Font"), System.Drawing.Font)
        Me.SelectReport.ImeMode = CType(resources.GetObject("SelectReport.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SelectReport.IntegralHeight = CType(resources.GetObject("SelectReport.IntegralHeight"), Boolean)
        Me.SelectReport.ItemHeight = CType(resources.GetObject("SelectReport.ItemHeight"), Integer)
        Me.SelectReport.Items.AddRange(New Object() {resources.GetString("SelectReport.Items"), resources.GetString("SelectReport.Items1"), resources.GetString("SelectReport.Items2"), resources.GetString("SelectReport.Items3"), resources.GetString("SelectReport.Items4"), resources.GetString("SelectReport.Items5"), resources.GetString("SelectReport.Items6"), resources.GetString("SelectReport.Items7"), resources.GetString("SelectReport.Items8"), resources.GetString("SelectReport.Items9")})
        Me.SelectReport.Location = CType(resources.GetObject("SelectReport.Location"), System.Drawing.Point)
        Me.SelectReport.MaxDropDownItems = CType(resources.GetObject("SelectReport.MaxDropDownItems"), Integer)
        Me.SelectReport.MaxLength = CType(resources.GetObject("SelectReport.MaxLength"), Integer)
        Me.SelectReport.Name = "SelectReport"
        Me.SelectReport.RightToLeft = CType(resources.GetObject("SelectReport.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SelectReport.Size = CType(resources.GetObject("SelectReport.Size"), System.Drawing.Size)
        Me.SelectReport.TabIndex = CType(resources.GetObject("SelectReport.TabIndex"), Integer)
        Me.SelectReport.Text = resources.GetString("SelectReport.Text")
        Me.SelectReport.Visible = CType(resources.GetObject("SelectReport.Visible"), Boolean)
        '
        'txtFromDate
        '
        Me.txtFromDate.AccessibleDescription = resources.GetString("txtFromDate.AccessibleDescription")
        Me.txtFromDate.AccessibleName = resources.GetString("txtFromDate.AccessibleName")
        Me.txtFromDate.Anchor = CType(resources.GetObject("txtFromDate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtFromDate.AutoSize = CType(resources.GetObject("txtFromDate.AutoSize"), Boolean)
        Me.txtFromDate.BackgroundImage = CType(resources.GetObject("txtFromDate.BackgroundImage"), System.Drawing.Image)
        Me.txtFromDate.Dock = CType(resources.GetObject("txtFromDate.Dock"), System.Windows.Forms.DockStyle)
        Me.txtFromDate.Enabled = CType(resources.GetObject("txtFromDate.Enabled"), Boolean)
        Me.txtFromDate.Font = CType(resources.GetObject("txtFromDate.Font"), System.Drawing.Font)
        Me.txtFromDate.ImeMode = CType(resources.GetObject("txtFromDate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtFromDate.Location = CType(resources.GetObject("txtFromDate.Location"), System.Drawing.Point)
        Me.txtFromDate.MaxLength = CType(resources.GetObject("txtFromDate.MaxLength"), Integer)
        Me.txtFromDate.Multiline = CType(resources.GetObject("txtFromDate.Multiline"), Boolean)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.PasswordChar = CType(resources.GetObject("txtFromDate.PasswordChar"), Char)
        Me.txtFromDate.RightToLeft = CType(resources.GetObject("txtFromDate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtFromDate.ScrollBars = CType(resources.GetObject("txtFromDate.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtFromDate.Size = CType(resources.GetObject("txtFromDate.Size"), System.Drawing.Size)
        Me.txtFromDate.TabIndex = CType(resources.GetObject("txtFromDate.TabIndex"), Integer)
        Me.txtFromDate.Text = resources.GetString("txtFromDate.Text")
        Me.txtFromDate.TextAlign = CType(resources.GetObject("txtFromDate.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtFromDate.Visible = CType(resources.GetObject("txtFromDate.Visible"), Boolean)
        Me.txtFromDate.WordWrap = CType(resources.GetObject("txtFromDate.WordWrap"), Boolean)
        '
        'txtToDate
        '
        Me.txtToDate.AccessibleDescription = resources.GetString("txtToDate.AccessibleDescription")
        Me.txtToDate.AccessibleName = resources.GetString("txtToDate.AccessibleName")
        Me.txtToDate.Anchor = CType(resources.GetObject("txtToDate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtToDate.AutoSize = CType(resources.GetObject("txtToDate.AutoSize"), Boolean)
        Me.txtToDate.BackgroundImage = CType(resources.GetObject("txtToDate.BackgroundImage"), System.Drawing.Image)
        Me.txtToDate.Dock = CType(resources.GetObject("txtToDate.Dock"), System.Windows.Forms.DockStyle)
        Me.txtToDate.Enabled = CType(resources.GetObject("txtToDate.Enabled"), Boolean)
        Me.txtToDate.Font = CType(resources.GetObject("txtToDate.Font"), System.Drawing.Font)
        Me.txtToDate.ImeMode = CType(resources.GetObject("txtToDate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtToDate.Location = CType(resources.GetObject("txtToDate.Location"), System.Drawing.Point)
        Me.txtToDate.MaxLength = CType(resources.GetObject("txtToDate.MaxLength"), Integer)
        Me.txtToDate.Multiline = CType(resources.GetObject("txtToDate.Multiline"), Boolean)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.PasswordChar = CType(resources.GetObject("txtToDate.PasswordChar"), Char)
        Me.txtToDate.RightToLeft = CType(resources.GetObject("txtToDate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtToDate.ScrollBars = CType(resources.GetObject("txtToDate.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtToDate.Size = CType(resources.GetObject("txtToDate.Size"), System.Drawing.Size)
        Me.txtToDate.TabIndex = CType(resources.GetObject("txtToDate.TabIndex"), Integer)
        Me.txtToDate.Text = resources.GetString("txtToDate.Text")
        Me.txtToDate.TextAlign = CType(resources.GetObject("txtToDate.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtToDate.Visible = CType(resources.GetObject("txtToDate.Visible"), Boolean)
        Me.txtToDate.WordWrap = CType(resources.GetObject("txtToDate.WordWrap"), Boolean)
        '
        'cmdUpdate
        '
        Me.cmdUpdate.AccessibleDescription = resources.GetString("cmdUpdate.AccessibleDescription")
        Me.cmdUpdate.AccessibleName = resources.GetString("cmdUpdate.AccessibleName")
        Me.cmdUpdate.Anchor = CType(resources.GetObject("cmdUpdate.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.BackgroundImage = CType(resources.GetObject("cmdUpdate.BackgroundImage"), System.Drawing.Image)
        Me.cmdUpdate.Dock = CType(resources.GetObject("cmdUpdate.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdUpdate.Enabled = CType(resources.GetObject("cmdUpdate.Enabled"), Boolean)
        Me.cmdUpdate.FlatStyle = CType(resources.GetObject("cmdUpdate.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdUpdate.Font = CType(resources.GetObject("cmdUpdate.Font"), System.Drawing.Font)
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.ImageAlign = CType(resources.GetObject("cmdUpdate.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdUpdate.ImageIndex = CType(resources.GetObject("cmdUpdate.ImageIndex"), Integer)
        Me.cmdUpdate.ImeMode = CType(resources.GetObject("cmdUpdate.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdUpdate.Location = CType(resources.GetObject("cmdUpdate.Location"), System.Drawing.Point)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = CType(resources.GetObject("cmdUpdate.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdUpdate.Size = CType(resources.GetObject("cmdUpdate.Size"), System.Drawing.Size)
        Me.cmdUpdate.TabIndex = CType(resources.GetObject("cmdUpdate.TabIndex"), Integer)
        Me.cmdUpdate.Text = resources.GetString("cmdUpdate.Text")
        Me.cmdUpdate.TextAlign = CType(resources.GetObject("cmdUpdate.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdUpdate.Visible = CType(resources.GetObject("cmdUpdate.Visible"), Boolean)
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = resources.GetString("Label1.AccessibleDescription")
        Me.Label1.AccessibleName = resources.GetString("Label1.AccessibleName")
        Me.Label1.Anchor = CType(resources.GetObject("Label1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = CType(resources.GetObject("Label1.AutoSize"), Boolean)
        Me.Label1.Dock = CType(resources.GetObject("Label1.Dock"), System.Windows.Forms.DockStyle)
        Me.Label1.Enabled = CType(resources.GetObject("Label1.Enabled"), Boolean)
        Me.Label1.Font = CType(resources.GetObject("Label1.Font"), System.Drawing.Font)
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = CType(resources.GetObject("Label1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label1.ImageIndex = CType(resources.GetObject("Label1.ImageIndex"), Integer)
        Me.Label1.ImeMode = CType(resources.GetObject("Label1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.Point)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = CType(resources.GetObject("Label1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label1.Size = CType(resources.GetObject("Label1.Size"), System.Drawing.Size)
        Me.Label1.TabIndex = CType(resources.GetObject("Label1.TabIndex"), Integer)
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = CType(resources.GetObject("Label1.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label1.Visible = CType(resources.GetObject("Label1.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'SelectDB
        '
        Me.SelectDB.AccessibleDescription = resources.GetString("SelectDB.AccessibleDescription")
        Me.SelectDB.AccessibleName = resources.GetString("SelectDB.AccessibleName")
        Me.SelectDB.Anchor = CType(resources.GetObject("SelectDB.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.SelectDB.BackgroundImage = CType(resources.GetObject("SelectDB.BackgroundImage"), System.Drawing.Image)
        Me.SelectDB.Dock = CType(resources.GetObject("SelectDB.Dock"), System.Windows.Forms.DockStyle)
        Me.SelectDB.Enabled = CType(resources.GetObject("SelectDB.Enabled"), Boolean)
        Me.SelectDB.FlatStyle = CType(resources.GetObject("SelectDB.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.SelectDB.Font = CType(resources.GetObject("SelectDB.Font"), System.Drawing.Font)
        Me.SelectDB.Image = CType(resources.GetObject("SelectDB.Image"), System.Drawing.Image)
        Me.SelectDB.ImageAlign = CType(resources.GetObject("SelectDB.ImageAlign"), System.Drawing.ContentAlignment)
        Me.SelectDB.ImageIndex = CType(resources.GetObject("SelectDB.ImageIndex"), Integer)
        Me.SelectDB.ImeMode = CType(resources.GetObject("SelectDB.ImeMode"), System.Windows.Forms.ImeMode)
        Me.SelectDB.Location = CType(resources.GetObject("SelectDB.Location"), System.Drawing.Point)
        Me.SelectDB.Name = "SelectDB"
        Me.SelectDB.RightToLeft = CType(resources.GetObject("SelectDB.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.SelectDB.Size = CType(resources.GetObject("SelectDB.Size"), System.Drawing.Size)
        Me.SelectDB.TabIndex = CType(resources.GetObject("SelectDB.TabIndex"), Integer)
        Me.SelectDB.Text = resources.GetString("SelectDB.Text")
        Me.SelectDB.TextAlign = CType(resources.GetObject("SelectDB.TextAlign"), System.Drawing.ContentAlignment)
        Me.SelectDB.Visible = CType(resources.GetObject("SelectDB.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'TextBox1
        '
        Me.TextBox1.AccessibleDescription = resources.GetString("TextBox1.AccessibleDescription")
        Me.TextBox1.AccessibleName = resources.GetString("TextBox1.AccessibleName")
        Me.TextBox1.Anchor = CType(resources.GetObject("TextBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.AutoSize = CType(resources.GetObject("TextBox1.AutoSize"), Boolean)
        Me.TextBox1.BackgroundImage = CType(resources.GetObject("TextBox1.BackgroundImage"), System.Drawing.Image)
        Me.TextBox1.Dock = CType(resources.GetObject("TextBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.TextBox1.Enabled = CType(resources.GetObject("TextBox1.Enabled"), Boolean)
        Me.TextBox1.Font = CType(resources.GetObject("TextBox1.Font"), System.Drawing.Font)
        Me.TextBox1.ImeMode = CType(resources.GetObject("TextBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TextBox1.Location = CType(resources.GetObject("TextBox1.Location"), System.Drawing.Point)
        Me.TextBox1.MaxLength = CType(resources.GetObject("TextBox1.MaxLength"), Integer)
        Me.TextBox1.Multiline = CType(resources.GetObject("TextBox1.Multiline"), Boolean)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = CType(resources.GetObject("TextBox1.PasswordChar"), Char)
        Me.TextBox1.RightToLeft = CType(resources.GetObject("TextBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TextBox1.ScrollBars = CType(resources.GetObject("TextBox1.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TextBox1.Size = CType(resources.GetObject("TextBox1.Size"), System.Drawing.Size)
        Me.TextBox1.TabIndex = CType(resources.GetObject("TextBox1.TabIndex"), Integer)
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        Me.TextBox1.TextAlign = CType(resources.GetObject("TextBox1.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.TextBox1.Visible = CType(resources.GetObject("TextBox1.Visible"), Boolean)
        Me.TextBox1.WordWrap = CType(resources.GetObject("TextBox1.WordWrap"), Boolean)
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = resources.GetString("Label5.AccessibleDescription")
        Me.Label5.AccessibleName = resources.GetString("Label5.AccessibleName")
        Me.Label5.Anchor = CType(resources.GetObject("Label5.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = CType(resources.GetObject("Label5.AutoSize"), Boolean)
        Me.Label5.Dock = CType(resources.GetObject("Label5.Dock"), System.Windows.Forms.DockStyle)
        Me.Label5.Enabled = CType(resources.GetObject("Label5.Enabled"), Boolean)
        Me.Label5.Font = CType(resources.GetObject("Label5.Font"), System.Drawing.Font)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.ImageAlign = CType(resources.GetObject("Label5.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label5.ImageIndex = CType(resources.GetObject("Label5.ImageIndex"), Integer)
        Me.Label5.ImeMode = CType(resources.GetObject("Label5.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label5.Location = CType(resources.GetObject("Label5.Location"), System.Drawing.Point)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = CType(resources.GetObject("Label5.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label5.Size = CType(resources.GetObject("Label5.Size"), System.Drawing.Size)
        Me.Label5.TabIndex = CType(resources.GetObject("Label5.TabIndex"), Integer)
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = CType(resources.GetObject("Label5.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label5.Visible = CType(resources.GetObject("Label5.Visible"), Boolean)
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = resources.GetString("Label6.AccessibleDescription")
        Me.Label6.AccessibleName = resources.GetString("Label6.AccessibleName")
        Me.Label6.Anchor = CType(resources.GetObject("Label6.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = CType(resources.GetObject("Label6.AutoSize"), Boolean)
        Me.Label6.Dock = CType(resources.GetObject("Label6.Dock"), System.Windows.Forms.DockStyle)
        Me.Label6.Enabled = CType(resources.GetObject("Label6.Enabled"), Boolean)
        Me.Label6.Font = CType(resources.GetObject("Label6.Font"), System.Drawing.Font)
        Me.Label6.Image = CType(resources.GetObject("Label6.Image"), System.Drawing.Image)
        Me.Label6.ImageAlign = CType(resources.GetObject("Label6.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label6.ImageIndex = CType(resources.GetObject("Label6.ImageIndex"), Integer)
        Me.Label6.ImeMode = CType(resources.GetObject("Label6.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label6.Location = CType(resources.GetObject("Label6.Location"), System.Drawing.Point)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = CType(resources.GetObject("Label6.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label6.Size = CType(resources.GetObject("Label6.Size"), System.Drawing.Size)
        Me.Label6.TabIndex = CType(resources.GetObject("Label6.TabIndex"), Integer)
        Me.Label6.Text = resources.GetString("Label6.Text")
        Me.Label6.TextAlign = CType(resources.GetObject("Label6.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label6.Visible = CType(resources.GetObject("Label6.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = resources.GetString("Label4.AccessibleDescription")
        Me.Label4.AccessibleName = resources.GetString("Label4.AccessibleName")
        Me.Label4.Anchor = CType(resources.GetObject("Label4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = CType(resources.GetObject("Label4.AutoSize"), Boolean)
        Me.Label4.Dock = CType(resources.GetObject("Label4.Dock"), System.Windows.Forms.DockStyle)
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = CType(resources.GetObject("Label4.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label4.ImageIndex = CType(resources.GetObject("Label4.ImageIndex"), Integer)
        Me.Label4.ImeMode = CType(resources.GetObject("Label4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = CType(resources.GetObject("Label4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.TabIndex = CType(resources.GetObject("Label4.TabIndex"), Integer)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.AccessibleDescription = resources.GetString("DateTimePicker1.AccessibleDescription")
        Me.DateTimePicker1.AccessibleName = resources.GetString("DateTimePicker1.AccessibleName")
        Me.DateTimePicker1.Anchor = CType(resources.GetObject("DateTimePicker1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.BackgroundImage = CType(resources.GetObject("DateTimePicker1.BackgroundImage"), System.Drawing.Image)
        Me.DateTimePicker1.CalendarFont = CType(resources.GetObject("DateTimePicker1.CalendarFont"), System.Drawing.Font)
        Me.DateTimePicker1.Dock = CType(resources.GetObject("DateTimePicker1.Dock"), System.Windows.Forms.DockStyle)
        Me.DateTimePicker1.DropDownAlign = CType(resources.GetObject("DateTimePicker1.DropDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.DateTimePicker1.Enabled = CType(resources.GetObject("DateTimePicker1.Enabled"), Boolean)
        Me.DateTimePicker1.Font = CType(resources.GetObject("DateTimePicker1.Font"), System.Drawing.Font)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.ImeMode = CType(resources.GetObject("DateTimePicker1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DateTimePicker1.Location = CType(resources.GetObject("DateTimePicker1.Location"), System.Drawing.Point)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.RightToLeft = CType(resources.GetObject("DateTimePicker1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DateTimePicker1.Size = CType(resources.GetObject("DateTimePicker1.Size"), System.Drawing.Size)
        Me.DateTimePicker1.TabIndex = CType(resources.GetObject("DateTimePicker1.TabIndex"), Integer)
        Me.DateTimePicker1.Value = New Date(2005, 7, 17, 0, 0, 0, 0)
        Me.DateTimePicker1.Visible = CType(resources.GetObject("DateTimePicker1.Visible"), Boolean)
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.AccessibleDescription = resources.GetString("DateTimePicker2.AccessibleDescription")
        Me.DateTimePicker2.AccessibleName = resources.GetString("DateTimePicker2.AccessibleName")
        Me.DateTimePicker2.Anchor = CType(resources.GetObject("DateTimePicker2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker2.BackgroundImage = CType(resources.GetObject("DateTimePicker2.BackgroundImage"), System.Drawing.Image)
        Me.DateTimePicker2.CalendarFont = CType(resources.GetObject("DateTimePicker2.CalendarFont"), System.Drawing.Font)
        Me.DateTimePicker2.Dock = CType(resources.GetObject("DateTimePicker2.Dock"), System.Windows.Forms.DockStyle)
        Me.DateTimePicker2.DropDownAlign = CType(resources.GetObject("DateTimePicker2.DropDownAlign"), System.Windows.Forms.LeftRightAlignment)
        Me.DateTimePicker2.Enabled = CType(resources.GetObject("DateTimePicker2.Enabled"), Boolean)
        Me.DateTimePicker2.Font = CType(resources.GetObject("DateTimePicker2.Font"), System.Drawing.Font)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.ImeMode = CType(resources.GetObject("DateTimePicker2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.DateTimePicker2.Location = CType(resources.GetObject("DateTimePicker2.Location"), System.Drawing.Point)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.RightToLeft = CType(resources.GetObject("DateTimePicker2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.DateTimePicker2.Size = CType(resources.GetObject("DateTimePicker2.Size"), System.Drawing.Size)
        Me.DateTimePicker2.TabIndex = CType(resources.GetObject("DateTimePicker2.TabIndex"), Integer)
        Me.DateTimePicker2.Value = New Date(2005, 7, 17, 0, 0, 0, 0)
        Me.DateTimePicker2.Visible = CType(resources.GetObject("DateTimePicker2.Visible"), Boolean)
        '
        'TextBox2
        '
        Me.TextBox2.AccessibleDescription = resources.GetString("TextBox2.AccessibleDescription")
        Me.TextBox2.AccessibleName = resources.GetString("TextBox2.AccessibleName")
        Me.TextBox2.Anchor = CType(resources.GetObject("TextBox2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.AutoSize = CType(resources.GetObject("TextBox2.AutoSize"), Boolean)
        Me.TextBox2.BackgroundImage = CType(resources.GetObject("TextBox2.BackgroundImage"), System.Drawing.Image)
        Me.TextBox2.Dock = CType(resources.GetObject("TextBox2.Dock"), System.Windows.Forms.DockStyle)
        Me.TextBox2.Enabled = CType(resources.GetObject("TextBox2.Enabled"), Boolean)
        Me.TextBox2.Font = CType(resources.GetObject("TextBox2.Font"), System.Drawing.Font)
        Me.TextBox2.ImeMode = CType(resources.GetObject("TextBox2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TextBox2.Location = CType(resources.GetObject("TextBox2.Location"), System.Drawing.Point)
        Me.TextBox2.MaxLength = CType(resources.GetObject("TextBox2.MaxLength"), Integer)
        Me.TextBox2.Multiline = CType(resources.GetObject("TextBox2.Multiline"), Boolean)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.PasswordChar = CType(resources.GetObject("TextBox2.PasswordChar"), Char)
        Me.TextBox2.RightToLeft = CType(resources.GetObject("TextBox2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TextBox2.ScrollBars = CType(resources.GetObject("TextBox2.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TextBox2.Size = CType(resources.GetObject("TextBox2.Size"), System.Drawing.Size)
        Me.TextBox2.TabIndex = CType(resources.GetObject("TextBox2.TabIndex"), Integer)
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        Me.TextBox2.TextAlign = CType(resources.GetObject("TextBox2.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.TextBox2.Visible = CType(resources.GetObject("TextBox2.Visible"), Boolean)
        Me.TextBox2.WordWrap = CType(resources.GetObject("TextBox2.WordWrap"), Boolean)
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = resources.GetString("Button1.AccessibleDescription")
        Me.Button1.AccessibleName = resources.GetString("Button1.AccessibleName")
        Me.Button1.Anchor = CType(resources.GetObject("Button1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.Dock = CType(resources.GetObject("Button1.Dock"), System.Windows.Forms.DockStyle)
        Me.Button1.Enabled = CType(resources.GetObject("Button1.Enabled"), Boolean)
        Me.Button1.FlatStyle = CType(resources.GetObject("Button1.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.Button1.Font = CType(resources.GetObject("Button1.Font"), System.Drawing.Font)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = CType(resources.GetObject("Button1.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Button1.ImageIndex = CType(resources.GetObject("Button1.ImageIndex"), Integer)
        Me.Button1.ImeMode = CType(resources.GetObject("Button1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Button1.Location = CType(resources.GetObject("Button1.Location"), System.Drawing.Point)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = CType(resources.GetObject("Button1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Button1.Size = CType(resources.GetObject("Button1.Size"), System.Drawing.Size)
        Me.Button1.TabIndex = CType(resources.GetObject("Button1.TabIndex"), Integer)
        Me.Button1.Text = resources.GetString("Button1.Text")
        Me.Button1.TextAlign = CType(resources.GetObject("Button1.TextAlign"), System.Drawing.ContentAlignment)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub


#End Region

End Class
