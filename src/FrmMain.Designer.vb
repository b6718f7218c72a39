<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.txtGraphTitle = New System.Windows.Forms.TextBox()
        Me.lblInputDeviceList = New System.Windows.Forms.Label()
        Me.lblFreqComment = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.drpInputDeviceList = New System.Windows.Forms.ComboBox()
        Me.barInputMeter = New System.Windows.Forms.ProgressBar()
        Me.lblInputMeterNo = New System.Windows.Forms.Label()
        Me.lblRecordingLED = New System.Windows.Forms.Label()
        Me.barSQLSlider = New System.Windows.Forms.TrackBar()
        Me.lblSQLSliderNo = New System.Windows.Forms.Label()
        Me.lblSQLSlider = New System.Windows.Forms.Label()
        Me.grpLine = New System.Windows.Forms.GroupBox()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnDeleteAll = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.txtName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtDuration = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtDate_captured = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnPlayerRecord = New System.Windows.Forms.Button()
        Me.btnOpenFolder = New System.Windows.Forms.Button()
        Me.btnPlayerPlay = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.LblZoom = New System.Windows.Forms.Label()
        Me.DrpZoom = New System.Windows.Forms.ComboBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblInputMeter = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        CType(Me.barSQLSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLine.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtGraphTitle
        '
        Me.txtGraphTitle.Location = New System.Drawing.Point(95, 11)
        Me.txtGraphTitle.Name = "txtGraphTitle"
        Me.txtGraphTitle.Size = New System.Drawing.Size(252, 20)
        Me.txtGraphTitle.TabIndex = 10
        Me.txtGraphTitle.Text = "Enter the band / frequency / mode / etc."
        '
        'lblInputDeviceList
        '
        Me.lblInputDeviceList.Location = New System.Drawing.Point(22, 47)
        Me.lblInputDeviceList.Name = "lblInputDeviceList"
        Me.lblInputDeviceList.Size = New System.Drawing.Size(85, 13)
        Me.lblInputDeviceList.TabIndex = 1
        Me.lblInputDeviceList.Text = "Rig Source:"
        Me.lblInputDeviceList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFreqComment
        '
        Me.lblFreqComment.AutoSize = True
        Me.lblFreqComment.Location = New System.Drawing.Point(29, 14)
        Me.lblFreqComment.Name = "lblFreqComment"
        Me.lblFreqComment.Size = New System.Drawing.Size(62, 13)
        Me.lblFreqComment.TabIndex = 10
        Me.lblFreqComment.Text = "Graph Title:"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(13, 20)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(85, 32)
        Me.btnStart.TabIndex = 14
        Me.btnStart.Text = "&Start Capture"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(105, 20)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(85, 32)
        Me.btnStop.TabIndex = 15
        Me.btnStop.Text = "Sto&p Capture"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 20
        '
        'drpInputDeviceList
        '
        Me.drpInputDeviceList.FormattingEnabled = True
        Me.drpInputDeviceList.Location = New System.Drawing.Point(120, 43)
        Me.drpInputDeviceList.Name = "drpInputDeviceList"
        Me.drpInputDeviceList.Size = New System.Drawing.Size(500, 21)
        Me.drpInputDeviceList.TabIndex = 1
        '
        'barInputMeter
        '
        Me.barInputMeter.Location = New System.Drawing.Point(121, 91)
        Me.barInputMeter.Name = "barInputMeter"
        Me.barInputMeter.Size = New System.Drawing.Size(500, 10)
        Me.barInputMeter.TabIndex = 3
        '
        'lblInputMeterNo
        '
        Me.lblInputMeterNo.Location = New System.Drawing.Point(656, 89)
        Me.lblInputMeterNo.Name = "lblInputMeterNo"
        Me.lblInputMeterNo.Size = New System.Drawing.Size(25, 13)
        Me.lblInputMeterNo.TabIndex = 9
        Me.lblInputMeterNo.Text = "100"
        Me.lblInputMeterNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRecordingLED
        '
        Me.lblRecordingLED.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecordingLED.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblRecordingLED.Location = New System.Drawing.Point(625, 62)
        Me.lblRecordingLED.Name = "lblRecordingLED"
        Me.lblRecordingLED.Size = New System.Drawing.Size(24, 26)
        Me.lblRecordingLED.TabIndex = 8
        Me.lblRecordingLED.Text = "●"
        Me.lblRecordingLED.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'barSQLSlider
        '
        Me.barSQLSlider.Location = New System.Drawing.Point(108, 66)
        Me.barSQLSlider.Maximum = 100
        Me.barSQLSlider.Name = "barSQLSlider"
        Me.barSQLSlider.Size = New System.Drawing.Size(525, 45)
        Me.barSQLSlider.TabIndex = 2
        '
        'lblSQLSliderNo
        '
        Me.lblSQLSliderNo.Location = New System.Drawing.Point(656, 70)
        Me.lblSQLSliderNo.Name = "lblSQLSliderNo"
        Me.lblSQLSliderNo.Size = New System.Drawing.Size(25, 13)
        Me.lblSQLSliderNo.TabIndex = 5
        Me.lblSQLSliderNo.Text = "100"
        Me.lblSQLSliderNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSQLSlider
        '
        Me.lblSQLSlider.Location = New System.Drawing.Point(21, 68)
        Me.lblSQLSlider.Name = "lblSQLSlider"
        Me.lblSQLSlider.Size = New System.Drawing.Size(85, 13)
        Me.lblSQLSlider.TabIndex = 3
        Me.lblSQLSlider.Text = "SQL Sensitivity:"
        Me.lblSQLSlider.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpLine
        '
        Me.grpLine.Controls.Add(Me.btnStop)
        Me.grpLine.Controls.Add(Me.btnAbout)
        Me.grpLine.Controls.Add(Me.btnStart)
        Me.grpLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpLine.Location = New System.Drawing.Point(15, 472)
        Me.grpLine.Name = "grpLine"
        Me.grpLine.Size = New System.Drawing.Size(685, 64)
        Me.grpLine.TabIndex = 14
        Me.grpLine.TabStop = False
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(582, 20)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(85, 32)
        Me.btnAbout.TabIndex = 16
        Me.btnAbout.Text = "&About"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Controls.Add(Me.lblInputMeter)
        Me.GroupBox1.Controls.Add(Me.lblRecordingLED)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(685, 451)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(7, 133)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(673, 310)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.btnDeleteAll)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Controls.Add(Me.btnPlayerRecord)
        Me.TabPage1.Controls.Add(Me.btnOpenFolder)
        Me.TabPage1.Controls.Add(Me.btnPlayerPlay)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(665, 284)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Recordings"
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeleteAll.Image = CType(resources.GetObject("btnDeleteAll.Image"), System.Drawing.Image)
        Me.btnDeleteAll.Location = New System.Drawing.Point(600, 162)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(37, 32)
        Me.btnDeleteAll.TabIndex = 8
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.txtName, Me.txtDuration, Me.txtSize, Me.txtDate_captured})
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(94, 29)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(500, 202)
        Me.ListView1.TabIndex = 5
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'txtName
        '
        Me.txtName.Text = "Name"
        Me.txtName.Width = 175
        '
        'txtDuration
        '
        Me.txtDuration.Text = "Duration"
        Me.txtDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDuration.Width = 75
        '
        'txtSize
        '
        Me.txtSize.Text = "Size"
        Me.txtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSize.Width = 75
        '
        'txtDate_captured
        '
        Me.txtDate_captured.Text = "Date captured"
        Me.txtDate_captured.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDate_captured.Width = 150
        '
        'btnPlayerRecord
        '
        Me.btnPlayerRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPlayerRecord.Location = New System.Drawing.Point(94, 237)
        Me.btnPlayerRecord.Name = "btnPlayerRecord"
        Me.btnPlayerRecord.Size = New System.Drawing.Size(85, 32)
        Me.btnPlayerRecord.TabIndex = 6
        Me.btnPlayerRecord.Text = "&Record"
        Me.btnPlayerRecord.UseVisualStyleBackColor = True
        '
        'btnOpenFolder
        '
        Me.btnOpenFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOpenFolder.Image = CType(resources.GetObject("btnOpenFolder.Image"), System.Drawing.Image)
        Me.btnOpenFolder.Location = New System.Drawing.Point(600, 199)
        Me.btnOpenFolder.Name = "btnOpenFolder"
        Me.btnOpenFolder.Size = New System.Drawing.Size(37, 32)
        Me.btnOpenFolder.TabIndex = 9
        Me.btnOpenFolder.UseVisualStyleBackColor = True
        '
        'btnPlayerPlay
        '
        Me.btnPlayerPlay.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPlayerPlay.Location = New System.Drawing.Point(185, 237)
        Me.btnPlayerPlay.Name = "btnPlayerPlay"
        Me.btnPlayerPlay.Size = New System.Drawing.Size(85, 32)
        Me.btnPlayerPlay.TabIndex = 7
        Me.btnPlayerPlay.Text = "&Play"
        Me.btnPlayerPlay.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.LblZoom)
        Me.TabPage3.Controls.Add(Me.DrpZoom)
        Me.TabPage3.Controls.Add(Me.btnPrint)
        Me.TabPage3.Controls.Add(Me.Chart1)
        Me.TabPage3.Controls.Add(Me.txtGraphTitle)
        Me.TabPage3.Controls.Add(Me.lblFreqComment)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(665, 284)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Graph"
        '
        'LblZoom
        '
        Me.LblZoom.AutoSize = True
        Me.LblZoom.Location = New System.Drawing.Point(419, 13)
        Me.LblZoom.Name = "LblZoom"
        Me.LblZoom.Size = New System.Drawing.Size(37, 13)
        Me.LblZoom.TabIndex = 16
        Me.LblZoom.Text = "Zoom:"
        '
        'DrpZoom
        '
        Me.DrpZoom.FormattingEnabled = True
        Me.DrpZoom.Items.AddRange(New Object() {"1 Day", "3 Days", "7 Days", "14 Days", "30 Days"})
        Me.DrpZoom.Location = New System.Drawing.Point(460, 10)
        Me.DrpZoom.Name = "DrpZoom"
        Me.DrpZoom.Size = New System.Drawing.Size(121, 21)
        Me.DrpZoom.TabIndex = 11
        '
        'btnPrint
        '
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.Location = New System.Drawing.Point(618, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(37, 32)
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Chart1
        '
        ChartArea1.AxisX.Interval = 24.0R
        ChartArea1.AxisX.LabelAutoFitMaxFontSize = 8
        ChartArea1.AxisX.MajorGrid.LineWidth = 2
        ChartArea1.AxisX.MinorGrid.Enabled = True
        ChartArea1.AxisX.MinorGrid.Interval = 6.0R
        ChartArea1.AxisX.Title = "Elapsed Hours"
        ChartArea1.AxisY.LabelAutoFitMaxFontSize = 8
        ChartArea1.AxisY.Minimum = 0.0R
        ChartArea1.AxisY.Title = "Rec'd Signal in Seconds"
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Enabled = False
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(3, 40)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.Name = "HeatMap"
        Series1.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.String
        Series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(659, 239)
        Me.Chart1.TabIndex = 13
        Me.Chart1.Text = "Chart1"
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Title1.Name = "Title1"
        Title2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Italic)
        Title2.Name = "Title2"
        Me.Chart1.Titles.Add(Title1)
        Me.Chart1.Titles.Add(Title2)
        '
        'lblInputMeter
        '
        Me.lblInputMeter.Location = New System.Drawing.Point(7, 74)
        Me.lblInputMeter.Name = "lblInputMeter"
        Me.lblInputMeter.Size = New System.Drawing.Size(85, 13)
        Me.lblInputMeter.TabIndex = 6
        Me.lblInputMeter.Text = "Noise Level:"
        Me.lblInputMeter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(200, 100)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "TabPage2"
        '
        'FrmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(717, 548)
        Me.Controls.Add(Me.lblSQLSliderNo)
        Me.Controls.Add(Me.lblInputMeterNo)
        Me.Controls.Add(Me.lblSQLSlider)
        Me.Controls.Add(Me.barInputMeter)
        Me.Controls.Add(Me.drpInputDeviceList)
        Me.Controls.Add(Me.lblInputDeviceList)
        Me.Controls.Add(Me.barSQLSlider)
        Me.Controls.Add(Me.grpLine)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(593, 489)
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frequency Recorder/Graph by TALSAVIO"
        CType(Me.barSQLSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLine.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGraphTitle As TextBox
    Friend WithEvents lblInputDeviceList As Label
    Friend WithEvents lblFreqComment As Label
    Friend WithEvents btnStart As Button
    Friend WithEvents btnStop As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents drpInputDeviceList As ComboBox
    Friend WithEvents barInputMeter As ProgressBar
    Friend WithEvents lblInputMeterNo As Label
    Friend WithEvents lblRecordingLED As Label
    Friend WithEvents barSQLSlider As TrackBar
    Friend WithEvents lblSQLSliderNo As Label
    Friend WithEvents lblSQLSlider As Label
    Friend WithEvents grpLine As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblInputMeter As Label
    Friend WithEvents btnAbout As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents btnDeleteAll As Button
    Friend WithEvents btnOpenFolder As Button
    Friend WithEvents ListView1 As ListView
    Friend WithEvents txtName As ColumnHeader
    Friend WithEvents txtDuration As ColumnHeader
    Friend WithEvents txtSize As ColumnHeader
    Friend WithEvents txtDate_captured As ColumnHeader
    Friend WithEvents btnPlayerPlay As Button
    Friend WithEvents btnPlayerRecord As Button
    Friend WithEvents Chart1 As DataVisualization.Charting.Chart
    Friend WithEvents btnPrint As Button
    Friend WithEvents LblZoom As Label
    Friend WithEvents DrpZoom As ComboBox
End Class
