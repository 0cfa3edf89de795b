<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ChartArea5 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.grdPing = New System.Windows.Forms.DataGridView()
        Me.colPingDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPingIpAddr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPingMacAddr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPingResult = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPercent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colScanErrorChart = New System.Windows.Forms.DataGridViewImageColumn()
        Me.lblSearching = New System.Windows.Forms.Label()
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.chartErrors = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.cboScanFrequency = New System.Windows.Forms.ComboBox()
        Me.cboNumberOfRetries = New System.Windows.Forms.ComboBox()
        Me.cboPingTimeout = New System.Windows.Forms.ComboBox()
        Me.cboLatencyThreshold = New System.Windows.Forms.ComboBox()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.grdPing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPing
        '
        Me.grdPing.AllowUserToAddRows = False
        Me.grdPing.AllowUserToDeleteRows = False
        Me.grdPing.AllowUserToResizeColumns = False
        Me.grdPing.AllowUserToResizeRows = False
        Me.grdPing.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPing.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPingDescription, Me.colPingIpAddr, Me.colPingMacAddr, Me.colPingResult, Me.colPercent, Me.colScanErrorChart})
        Me.grdPing.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdPing.Location = New System.Drawing.Point(5, 48)
        Me.grdPing.Margin = New System.Windows.Forms.Padding(6)
        Me.grdPing.MultiSelect = False
        Me.grdPing.Name = "grdPing"
        Me.grdPing.ReadOnly = True
        Me.grdPing.RowHeadersVisible = False
        Me.grdPing.RowHeadersWidth = 82
        Me.grdPing.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdPing.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdPing.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdPing.ShowEditingIcon = False
        Me.grdPing.Size = New System.Drawing.Size(2343, 1071)
        Me.grdPing.TabIndex = 16
        Me.grdPing.Visible = False
        '
        'colPingDescription
        '
        Me.colPingDescription.HeaderText = "Description"
        Me.colPingDescription.MinimumWidth = 10
        Me.colPingDescription.Name = "colPingDescription"
        Me.colPingDescription.ReadOnly = True
        Me.colPingDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPingDescription.Width = 90
        '
        'colPingIpAddr
        '
        Me.colPingIpAddr.HeaderText = "IP Addr"
        Me.colPingIpAddr.MinimumWidth = 10
        Me.colPingIpAddr.Name = "colPingIpAddr"
        Me.colPingIpAddr.ReadOnly = True
        Me.colPingIpAddr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPingIpAddr.Width = 80
        '
        'colPingMacAddr
        '
        Me.colPingMacAddr.HeaderText = "ms"
        Me.colPingMacAddr.MinimumWidth = 10
        Me.colPingMacAddr.Name = "colPingMacAddr"
        Me.colPingMacAddr.ReadOnly = True
        Me.colPingMacAddr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPingMacAddr.Width = 40
        '
        'colPingResult
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPingResult.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPingResult.HeaderText = "Errors"
        Me.colPingResult.MinimumWidth = 10
        Me.colPingResult.Name = "colPingResult"
        Me.colPingResult.ReadOnly = True
        Me.colPingResult.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colPingResult.Width = 52
        '
        'colPercent
        '
        Me.colPercent.HeaderText = "Percent"
        Me.colPercent.MinimumWidth = 10
        Me.colPercent.Name = "colPercent"
        Me.colPercent.ReadOnly = True
        Me.colPercent.Width = 50
        '
        'colScanErrorChart
        '
        Me.colScanErrorChart.HeaderText = "Error Chart"
        Me.colScanErrorChart.Image = CType(resources.GetObject("colScanErrorChart.Image"), System.Drawing.Image)
        Me.colScanErrorChart.MinimumWidth = 10
        Me.colScanErrorChart.Name = "colScanErrorChart"
        Me.colScanErrorChart.ReadOnly = True
        Me.colScanErrorChart.Width = 800
        '
        'lblSearching
        '
        Me.lblSearching.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearching.Location = New System.Drawing.Point(36, 8)
        Me.lblSearching.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblSearching.Name = "lblSearching"
        Me.lblSearching.Size = New System.Drawing.Size(213, 36)
        Me.lblSearching.TabIndex = 17
        Me.lblSearching.Text = "Pings = 000000"
        '
        'tmrStart
        '
        '
        'chartErrors
        '
        Me.chartErrors.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.chartErrors.BorderlineWidth = 0
        ChartArea5.AxisX.LineWidth = 0
        ChartArea5.AxisY.LineWidth = 0
        ChartArea5.BorderWidth = 0
        ChartArea5.Name = "ChartArea1"
        ChartArea5.Position.Auto = False
        ChartArea5.Position.Height = 100.0!
        ChartArea5.Position.Width = 100.0!
        Me.chartErrors.ChartAreas.Add(ChartArea5)
        Me.chartErrors.Enabled = False
        Me.chartErrors.Location = New System.Drawing.Point(652, 1168)
        Me.chartErrors.Margin = New System.Windows.Forms.Padding(0)
        Me.chartErrors.Name = "chartErrors"
        Series5.BorderWidth = 0
        Series5.ChartArea = "ChartArea1"
        Series5.CustomProperties = "PointWidth=1"
        Series5.IsVisibleInLegend = False
        Series5.LabelBorderWidth = 0
        Series5.MarkerSize = 0
        Series5.Name = "Series1"
        Me.chartErrors.Series.Add(Series5)
        Me.chartErrors.Size = New System.Drawing.Size(1316, 38)
        Me.chartErrors.TabIndex = 18
        Me.chartErrors.Visible = False
        '
        'cboScanFrequency
        '
        Me.cboScanFrequency.FormattingEnabled = True
        Me.cboScanFrequency.Items.AddRange(New Object() {"1 second", "2 seconds", "5 seconds", "10 seconds", "30 seconds", "1 minute", "10 minutes"})
        Me.cboScanFrequency.Location = New System.Drawing.Point(407, 6)
        Me.cboScanFrequency.Name = "cboScanFrequency"
        Me.cboScanFrequency.Size = New System.Drawing.Size(177, 33)
        Me.cboScanFrequency.TabIndex = 19
        '
        'cboNumberOfRetries
        '
        Me.cboNumberOfRetries.FormattingEnabled = True
        Me.cboNumberOfRetries.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cboNumberOfRetries.Location = New System.Drawing.Point(1121, 6)
        Me.cboNumberOfRetries.Name = "cboNumberOfRetries"
        Me.cboNumberOfRetries.Size = New System.Drawing.Size(107, 33)
        Me.cboNumberOfRetries.TabIndex = 20
        '
        'cboPingTimeout
        '
        Me.cboPingTimeout.FormattingEnabled = True
        Me.cboPingTimeout.Items.AddRange(New Object() {"25 ms", "50 ms", "100 ms", "500 ms", "1 second", "2 seconds"})
        Me.cboPingTimeout.Location = New System.Drawing.Point(791, 7)
        Me.cboPingTimeout.Name = "cboPingTimeout"
        Me.cboPingTimeout.Size = New System.Drawing.Size(177, 33)
        Me.cboPingTimeout.TabIndex = 21
        '
        'cboLatencyThreshold
        '
        Me.cboLatencyThreshold.FormattingEnabled = True
        Me.cboLatencyThreshold.Items.AddRange(New Object() {"10 ms", "25 ms", "50 ms", "75 ms"})
        Me.cboLatencyThreshold.Location = New System.Drawing.Point(1484, 6)
        Me.cboLatencyThreshold.Name = "cboLatencyThreshold"
        Me.cboLatencyThreshold.Size = New System.Drawing.Size(177, 33)
        Me.cboLatencyThreshold.TabIndex = 22
        '
        'btnPause
        '
        Me.btnPause.Location = New System.Drawing.Point(1733, 1)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(131, 44)
        Me.btnPause.TabIndex = 23
        Me.btnPause.Text = "Pause"
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(290, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 25)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Scan Freq"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1035, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 25)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Retries"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(647, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 25)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Ping Timeout"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1288, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(190, 25)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Latency Threshold"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(2550, 1269)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.cboLatencyThreshold)
        Me.Controls.Add(Me.cboPingTimeout)
        Me.Controls.Add(Me.cboNumberOfRetries)
        Me.Controls.Add(Me.cboScanFrequency)
        Me.Controls.Add(Me.chartErrors)
        Me.Controls.Add(Me.grdPing)
        Me.Controls.Add(Me.lblSearching)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.grdPing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdPing As DataGridView
    Friend WithEvents colPingDescription As DataGridViewTextBoxColumn
    Friend WithEvents colPingIpAddr As DataGridViewTextBoxColumn
    Friend WithEvents colPingMacAddr As DataGridViewTextBoxColumn
    Friend WithEvents colPingResult As DataGridViewTextBoxColumn
    Friend WithEvents colPercent As DataGridViewTextBoxColumn
    Friend WithEvents colScanErrorChart As DataGridViewImageColumn
    Friend WithEvents lblSearching As Label
    Friend WithEvents tmrStart As Timer
    Friend WithEvents chartErrors As DataVisualization.Charting.Chart
    Friend WithEvents cboScanFrequency As ComboBox
    Friend WithEvents cboNumberOfRetries As ComboBox
    Friend WithEvents cboPingTimeout As ComboBox
    Friend WithEvents cboLatencyThreshold As ComboBox
    Friend WithEvents btnPause As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
End Class
