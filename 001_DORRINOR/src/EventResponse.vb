' Holds one rule that links an event type to an action, with a name, an enabled flag and two
' argument strings. Every value is set once by the constructor and then only read through the
' properties, so a rule cannot change after it is created.
Imports Microsoft.VisualBasic
Public Class EventResponse

#Region " Fields "
    Private _name As String
    Private _action As ActionType
    Private _event As EventType
    Private _enabled As Boolean
    Private _mainArgument As String
    Private _otherArguments As String

#End Region ' Fields

#Region " Constructors "

    ''' <summary>
    ''' Arguments are stored as given, with no checks, so a null name or argument stays null. The
    ''' parameter order (enabled first) differs from the field order.
    ''' </summary>
    Public Sub New(ByVal enabled As Boolean, ByVal name As String, ByVal raisedEvent As EventType, ByVal action As ActionType, ByVal mainArgument As String, ByVal otherArguments As String)
        Me._enabled = enabled
        Me._name = name
        Me._event = raisedEvent
        Me._action = action
        Me._mainArgument = mainArgument
        Me._otherArguments = otherArguments
    End Sub

#End Region ' Constructors

#Region " Properties "

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' The brackets are needed because Event is a reserved word in Visual Basic.
    ''' </summary>
    Public ReadOnly Property [Event]() As EventType
        Get
            Return _event
        End Get
    End Property

    Public ReadOnly Property Action() As ActionType
        Get
            Return _action
        End Get
    End Property

    Public ReadOnly Property MainArgument() As String
        Get
            Return _mainArgument
        End Get
    End Property

    Public ReadOnly Property OtherArguments() As String
        Get
            Return _otherArguments
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class acts on this flag; it is only stored and returned.
    ''' </summary>
    Public ReadOnly Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
    End Property

#End Region ' Properties

End Class
