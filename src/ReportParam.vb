' Holds the settings of one report parameter: identifiers, display texts, a width, display flags,
' a section number, a value type and a list of string values. Every property just stores or
' returns its field with no checks, so whatever a caller assigns is kept as it is.
Option Explicit On

Public Class ReportParam

    Private _id As Integer
    Private _name As String
    Private _caption As String
    Private _short As String
    Private _long As String
    Private _tooltip As String
    Private _show1d As Boolean
    ''' <summary>
    ''' Show2D holds an Integer while Show1D holds a Boolean, so the two flags cannot be read or set
    ''' the same way.
    ''' </summary>
    Private _show2d As Integer
    Private _ansi As Boolean
    Private _section As Integer
    Private _valuetyp As ParamValueTyp
    ''' <summary>
    ''' The list is created with each instance and never replaced, so ValueList is empty but never
    ''' Nothing for a new object.
    ''' </summary>
    Private _valuelist As New List(Of String)
    Private _width As Double
    Private _selected As Boolean


    ''' <summary>
    ''' No constructor sets defaults, so string properties return Nothing until they are assigned
    ''' and numeric ones start at zero.
    ''' </summary>
    Property ID As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Property Caption As String
        Get
            Return _caption
        End Get
        Set(value As String)
            _caption = value
        End Set
    End Property

    Property ShortName As String
        Get
            Return _short
        End Get
        Set(value As String)
            _short = value
        End Set
    End Property

    Property LongName As String
        Get
            Return _long
        End Get
        Set(value As String)
            _long = value
        End Set
    End Property

    Property ToolTip As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
        End Set
    End Property

    Property Width As Double
        Get
            Return _width
        End Get
        Set(value As Double)
            _width = value
        End Set
    End Property

    Property ANSI As Boolean
        Get
            Return _ansi
        End Get
        Set(value As Boolean)
            _ansi = value
        End Set
    End Property

    Property Section As Integer
        Get
            Return _section
        End Get
        Set(value As Integer)
            _section = value
        End Set
    End Property

    ''' <summary>
    ''' It is named in lower case, unlike its neighbours, but VB is case-insensitive, so callers may
    ''' still write Selected.
    ''' </summary>
    Public Property selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            _selected = value
        End Set
    End Property

    Public Property Show1D As Boolean
        Get
            Return _show1d
        End Get
        Set(value As Boolean)
            _show1d = value
        End Set
    End Property

    Public Property Show2D As Integer
        Get
            Return _show2d
        End Get
        Set(value As Integer)
            _show2d = value
        End Set
    End Property

    Public Property ValueTyp As ParamValueTyp
        Get
            Return _valuetyp
        End Get
        Set(value As ParamValueTyp)
            _valuetyp = value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly stops callers from swapping the list, but not from changing it: Add, Remove or
    ''' Clear on the returned list change this parameter's values directly.
    ''' </summary>
    Public ReadOnly Property ValueList As List(Of String)
        Get
            Return _valuelist
        End Get
    End Property

End Class
