Partial Class BindingBest

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ' The connection opened in Initialize lives as long as the form.
            c.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblProjID As System.Windows.Forms.Label
    Friend WithEvents txtProjID As System.Windows.Forms.TextBox
    Friend WithEvents txtProjName As System.Windows.Forms.TextBox
    Friend WithEvents lblProjName As System.Windows.Forms.Label
    Friend WithEvents txtProjDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblProjDesc As System.Windows.Forms.Label
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents txtProgress As System.Windows.Forms.TextBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtStartDate As System.Windows.Forms.TextBox
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BindingBest))
        Me.lblProjID = New System.Windows.Forms.Label()
        Me.txtProjID = New System.Windows.Forms.TextBox()
        Me.txtProjName = New System.Windows.Forms.TextBox()
        Me.lblProjName = New System.Windows.Forms.Label()
        Me.txtProjDesc = New System.Windows.Forms.TextBox()
        Me.lblProjDesc = New System.Windows.Forms.Label()
        Me.txtStartDate = New System.Windows.Forms.TextBox()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.txtProgress = New System.Windows.Forms.TextBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        CType(Me.MainDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConstraintSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dbgp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stsMain
        '
        Me.stsMain.Location = New System.Drawing.Point(0, 235)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(400, 22)
        Me.stsMain.TabIndex = 12
        '
        'tlbMain
        '
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.Size = New System.Drawing.Size(400, 28)
        '
        'imlMain
        '
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'lblProjID
        '
        Me.lblProjID.Location = New System.Drawing.Point(8, 50)
        Me.lblProjID.Name = "lblProjID"
        Me.lblProjID.Size = New System.Drawing.Size(100, 16)
        Me.lblProjID.TabIndex = 1
        Me.lblProjID.Text = "ID"
        '
        'txtProjID
        '
        Me.txtProjID.Location = New System.Drawing.Point(112, 48)
        Me.txtProjID.Name = "txtProjID"
        Me.txtProjID.TabIndex = 2
        Me.txtProjID.Text = ""
        '
        'txtProjName
        '
        Me.txtProjName.Location = New System.Drawing.Point(112, 72)
        Me.txtProjName.Name = "txtProjName"
        Me.txtProjName.Size = New System.Drawing.Size(272, 20)
        Me.txtProjName.TabIndex = 4
        Me.txtProjName.Text = ""
        '
        'lblProjName
        '
        Me.lblProjName.Location = New System.Drawing.Point(8, 74)
        Me.lblProjName.Name = "lblProjName"
        Me.lblProjName.Size = New System.Drawing.Size(100, 16)
        Me.lblProjName.TabIndex = 3
        Me.lblProjName.Text = "Name"
        '
        'txtProjDesc
        '
        Me.txtProjDesc.Location = New System.Drawing.Point(112, 96)
        Me.txtProjDesc.Multiline = True
        Me.txtProjDesc.Name = "txtProjDesc"
        Me.txtProjDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtProjDesc.Size = New System.Drawing.Size(272, 48)
        Me.txtProjDesc.TabIndex = 6
        Me.txtProjDesc.Text = ""
        '
        'lblProjDesc
        '
        Me.lblProjDesc.Location = New System.Drawing.Point(8, 98)
        Me.lblProjDesc.Name = "lblProjDesc"
        Me.lblProjDesc.Size = New System.Drawing.Size(100, 16)
        Me.lblProjDesc.TabIndex = 5
        Me.lblProjDesc.Text = "Description"
        '
        'txtStartDate
        '
        Me.txtStartDate.Location = New System.Drawing.Point(112, 152)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.Size = New System.Drawing.Size(112, 20)
        Me.txtStartDate.TabIndex = 8
        Me.txtStartDate.Text = ""
        '
        'lblStartDate
        '
        Me.lblStartDate.Location = New System.Drawing.Point(8, 152)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(100, 17)
        Me.lblStartDate.TabIndex = 7
        Me.lblStartDate.Text = "Start Date"
        '
        'txtProgress
        '
        Me.txtProgress.Location = New System.Drawing.Point(112, 176)
        Me.txtProgress.Name = "txtProgress"
        Me.txtProgress.Size = New System.Drawing.Size(160, 20)
        Me.txtProgress.TabIndex = 10
        Me.txtProgress.Text = ""
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(8, 176)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(100, 17)
        Me.lblProgress.TabIndex = 9
        Me.lblProgress.Text = "Progress"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 203)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 32)
        Me.Panel1.TabIndex = 11
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(312, 176)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.TabIndex = 13
        Me.cmdTest.Text = "Test"
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(112, 152)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(112, 20)
        Me.dtpStartDate.TabIndex = 14
        '
        'BindingBest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 257)
        Me.Controls.Add(Me.dtpStartDate)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtProgress)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.txtStartDate)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.txtProjDesc)
        Me.Controls.Add(Me.lblProjDesc)
        Me.Controls.Add(Me.txtProjName)
        Me.Controls.Add(Me.lblProjName)
        Me.Controls.Add(Me.txtProjID)
        Me.Controls.Add(Me.lblProjID)
        Me.Name = "BindingBest"
        Me.ReadOnly = True
        Me.Text = "BindingBest"
        Me.Controls.SetChildIndex(Me.lblProjID, 0)
        Me.Controls.SetChildIndex(Me.txtProjID, 0)
        Me.Controls.SetChildIndex(Me.stsMain, 0)
        Me.Controls.SetChildIndex(Me.tlbMain, 0)
        Me.Controls.SetChildIndex(Me.lblProjName, 0)
        Me.Controls.SetChildIndex(Me.txtProjName, 0)
        Me.Controls.SetChildIndex(Me.lblProjDesc, 0)
        Me.Controls.SetChildIndex(Me.txtProjDesc, 0)
        Me.Controls.SetChildIndex(Me.lblStartDate, 0)
        Me.Controls.SetChildIndex(Me.txtStartDate, 0)
        Me.Controls.SetChildIndex(Me.lblProgress, 0)
        Me.Controls.SetChildIndex(Me.txtProgress, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.cmdTest, 0)
        Me.Controls.SetChildIndex(Me.dtpStartDate, 0)
        CType(Me.MainDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConstraintSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dbgp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
