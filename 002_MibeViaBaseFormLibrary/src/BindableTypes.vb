''' <summary>
''' What frmBaseBindable shows: data, the filter row or the constraints. ViewData is the default.
''' </summary>
Public Enum ViewModeEnum
    ViewData
    ViewFilters
    ViewConstraints
    SingleSelectedMode
End Enum

Public Enum WinModeEnum
    View
    Edit
End Enum

Public Enum PositionEnum
    First
    Previous
    [Next]
    Last
    [New]
End Enum

''' <summary>
''' Table, the default: only SAVE commits. Row: every accepted row is committed at once.
''' </summary>
Public Enum TransactionModeEnum
    Table
    Row
End Enum

Public Class CurrentEventArgs
    Inherits EventArgs

    Private p_Position As Integer

    Public Sub New(ByVal Position As Integer)
        Me.p_Position = Position
    End Sub

    Public ReadOnly Property Position() As Integer
        Get
            Return Me.p_Position
        End Get
    End Property
End Class

Public Class WindowModeEventArgs
    Inherits EventArgs

    Private p_WinMode As WinModeEnum

    Public Sub New(ByVal WinMode As WinModeEnum)
        Me.p_WinMode = WinMode
    End Sub

    Public ReadOnly Property WinMode() As WinModeEnum
        Get
            Return Me.p_WinMode
        End Get
    End Property
End Class

''' <summary>
''' Thrown when the user answers Cancel to the save prompt.
''' </summary>
Public Class cancelException
    Inherits ApplicationException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
