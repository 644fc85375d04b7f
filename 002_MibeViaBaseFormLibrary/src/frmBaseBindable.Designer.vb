Partial Class frmBaseBindable
    Inherits frmGenericForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the designer, can be modified using the designer.
    Private components As System.ComponentModel.IContainer

    'NOTE : following procedure is required by the Windows Form designer
    'it can be modified using the designer.
    'Do not modify with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBaseBindable))
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.tbbView = New System.Windows.Forms.ToolBarButton()
        Me.tbbEdit = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbbNewRec = New System.Windows.Forms.ToolBarButton()
        Me.tbbDeleteRec = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator2 = New System.Windows.Forms.ToolBarButton()
        Me.tbbAcceptChanges = New System.Windows.Forms.ToolBarButton()
        Me.tbbDiscardChanges = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator3 = New System.Windows.Forms.ToolBarButton()
        Me.tbbSave = New System.Windows.Forms.ToolBarButton()
        Me.tbbSearch = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator4 = New System.Windows.Forms.ToolBarButton()
        Me.tbbShowFilter = New System.Windows.Forms.ToolBarButton()
        Me.tbbApplyFilter = New System.Windows.Forms.ToolBarButton()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'stsMain
        '
        Me.stsMain.Location = New System.Drawing.Point(0, 179)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.stsMain.ShowPanels = True
        Me.stsMain.Size = New System.Drawing.Size(368, 22)
        '
        'tlbMain
        '
        Me.tlbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbView, Me.tbbEdit, Me.tbbSeparator1, Me.tbbNewRec, Me.tbbDeleteRec, Me.tbbSeparator2, Me.tbbAcceptChanges, Me.tbbDiscardChanges, Me.tbbSeparator3, Me.tbbSave, Me.tbbSearch, Me.tbbSeparator4, Me.tbbShowFilter, Me.tbbApplyFilter})
        Me.tlbMain.Name = "tlbMain"
        Me.tlbMain.Size = New System.Drawing.Size(368, 28)
        '
        'imlMain
        '
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 352
        '
        'tbbView
        '
        Me.tbbView.ImageIndex = 1
        Me.tbbView.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbView.ToolTipText = "Switch to view-only mode"
        '
        'tbbEdit
        '
        Me.tbbEdit.ImageIndex = 2
        Me.tbbEdit.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbEdit.ToolTipText = "Switch to edit mode"
        '
        'tbbSeparator1
        '
        Me.tbbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbNewRec
        '
        Me.tbbNewRec.ImageIndex = 3
        Me.tbbNewRec.ToolTipText = "Add new record"
        '
        'tbbDeleteRec
        '
        Me.tbbDeleteRec.ImageIndex = 4
        Me.tbbDeleteRec.ToolTipText = "Delete current record"
        '
        'tbbSeparator2
        '
        Me.tbbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAcceptChanges
        '
        Me.tbbAcceptChanges.ImageIndex = 5
        Me.tbbAcceptChanges.ToolTipText = "Accept record changes"
        '
        'tbbDiscardChanges
        '
        Me.tbbDiscardChanges.ImageIndex = 6
        Me.tbbDiscardChanges.ToolTipText = "Discard record changes"
        '
        'tbbSeparator3
        '
        Me.tbbSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 7
        Me.tbbSave.ToolTipText = "Save data to suorce"
        '
        'tbbSearch
        '
        Me.tbbSearch.ImageIndex = 8
        Me.tbbSearch.ToolTipText = "Load data from source"
        '
        'tbbSeparator4
        '
        Me.tbbSeparator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbShowFilter
        '
        Me.tbbShowFilter.ImageIndex = 9
        Me.tbbShowFilter.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbShowFilter.ToolTipText = "Show filter form"
        '
        'tbbApplyFilter
        '
        Me.tbbApplyFilter.ImageIndex = 10
        Me.tbbApplyFilter.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbApplyFilter.ToolTipText = "Apply/Remove filter"
        '
        'frmBaseBindable
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 201)
        Me.Name = "frmBaseBindable"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tbbView As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDeleteRec As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbAcceptChanges As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDiscardChanges As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSearch As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbShowFilter As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbApplyFilter As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewRec As System.Windows.Forms.ToolBarButton

End Class
