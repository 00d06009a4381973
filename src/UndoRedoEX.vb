''' <summary>
''' Plain data holder for one edit. No value is checked, so indexes, including negative ones, are
''' stored as given.
''' </summary>
Public Class UndoRedoEX
    Private _ViewName As String
    ''' <summary>
    ''' Integers default to 0, so an unset index reads the same as index 0.
    ''' </summary>
    Private _RowIndex As Integer
    Private _ColumnIndex As Integer
    Private _OldValue As String
    Private _NewValue As String
    ''' <summary>
    ''' Colors stay Color.Empty until assigned.
    ''' </summary>
    Private _OldColor As Color
    Private _NewColor As Color
    Private _RowEdit As RowEditType
    Private _DateScheduleIndex As Integer
    Private _UndoIndex As Integer

    ''' <summary>
    ''' None is the default of _RowEdit, so a new record names no row add or remove until RowEdit is
    ''' set.
    ''' </summary>
    Public Enum RowEditType
        None = 0
        Add = 1
        Remove = 2
    End Enum

    Public Property ViewName() As String
        Get
            Return _ViewName
        End Get
        Set(ByVal value As String)
            _ViewName = value
        End Set
    End Property
    Public Property RowIndex() As Integer
        Get
            Return _RowIndex
        End Get
        Set(ByVal value As Integer)
            _RowIndex = value
        End Set
    End Property
    Public Property ColumnIndex() As Integer
        Get
            Return _ColumnIndex
        End Get
        Set(ByVal value As Integer)
            _ColumnIndex = value
        End Set
    End Property
    Public Property OldValue() As String
        Get
            Return _OldValue
        End Get
        Set(ByVal value As String)
            _OldValue = value
        End Set
    End Property
    Public Property NewValue() As String
        Get
            Return _NewValue
        End Get
        Set(ByVal value As String)
            _NewValue = value
        End Set
    End Property
    Public Property OldColor() As Color
        Get
            Return _OldColor
        End Get
        Set(ByVal value As Color)
            _OldColor = value
        End Set
    End Property
    Public Property NewColor() As Color
        Get
            Return _NewColor
        End Get
        Set(ByVal value As Color)
            _NewColor = value
        End Set
    End Property
    Public Property RowEdit() As RowEditType
        Get
            Return _RowEdit
        End Get
        Set(ByVal value As RowEditType)
            _RowEdit = value
        End Set
    End Property
    Public Property DateScheduleIndex() As Integer
        Get
            Return _DateScheduleIndex
        End Get
        Set(ByVal value As Integer)
            _DateScheduleIndex = value
        End Set
    End Property
    Public Property UndoIndex() As Integer
        Get
            Return _UndoIndex
        End Get
        Set(ByVal value As Integer)
            _UndoIndex = value
        End Set
    End Property
End Class
