''' <summary>
''' A named command. Every menu item and toolbar button in CommandInstances runs Execute when
''' clicked, and CommandManager calls the update handler when the application goes idle.
''' </summary>
Public Class Command

    Public Delegate Sub ExecuteHandler(ByVal cmd As Command)
    Public Delegate Sub UpdateHandler(ByVal cmd As Command)

    Private p_Name As String
    Private p_OnExecute As ExecuteHandler
    Private p_OnUpdate As UpdateHandler
    Private p_Checked As Boolean
    Private p_Instances As CommandInstanceCollection

    ''' <summary>
    ''' Text is not shown: menu items and toolbar buttons keep their own captions.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal OnExecute As ExecuteHandler, ByVal OnUpdate As UpdateHandler, ByVal Text As String)
        Me.p_Name = Name
        Me.p_OnExecute = OnExecute
        Me.p_OnUpdate = OnUpdate
        Me.p_Instances = New CommandInstanceCollection(Me)
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return Me.p_Name
        End Get
    End Property

    Public ReadOnly Property CommandInstances() As CommandInstanceCollection
        Get
            Return Me.p_Instances
        End Get
    End Property

    ''' <summary>
    ''' Shown on every instance: MenuItem.Checked and ToolBarButton.Pushed.
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return Me.p_Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.p_Checked = Value
            For Each Item As Object In Me.p_Instances.Items
                If TypeOf Item Is MenuItem Then
                    CType(Item, MenuItem).Checked = Value
                ElseIf TypeOf Item Is ToolBarButton Then
                    CType(Item, ToolBarButton).Pushed = Value
                End If
            Next
        End Set
    End Property

    Public Sub Execute()
        If Not Me.p_OnExecute Is Nothing Then Me.p_OnExecute.Invoke(Me)
    End Sub

    Friend Sub Update()
        If Not Me.p_OnUpdate Is Nothing Then Me.p_OnUpdate.Invoke(Me)
    End Sub

End Class

''' <summary>
''' The menu items and toolbar buttons that execute one command.
''' </summary>
Public Class CommandInstanceCollection
    Private p_Command As Command
    Friend Items As New ArrayList

    Friend Sub New(ByVal Cmd As Command)
        Me.p_Command = Cmd
    End Sub

    ''' <summary>
    ''' Takes MenuItems and ToolBarButtons; a toolbar button must already be on its ToolBar,
    ''' whose ButtonClick is the only click it has.
    ''' </summary>
    Public Sub Add(ByVal ParamArray Instances() As Object)
        For Each Item As Object In Instances
            If TypeOf Item Is MenuItem Then
                AddHandler CType(Item, MenuItem).Click, AddressOf Me.MenuItem_Click
            ElseIf TypeOf Item Is ToolBarButton Then
                Dim Tlb As ToolBar = CType(Item, ToolBarButton).Parent
                RemoveHandler Tlb.ButtonClick, AddressOf Me.ToolBar_ButtonClick
                AddHandler Tlb.ButtonClick, AddressOf Me.ToolBar_ButtonClick
            End If
            Me.Items.Add(Item)
        Next
    End Sub

    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.p_Command.Execute()
    End Sub

    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        If Me.Items.Contains(e.Button) Then Me.p_Command.Execute()
    End Sub

End Class
