' Defines explicit numeric codes for the message and mail events a component can raise, and for
' the actions that may respond to them.
#Region "Events"
Public Enum EventType
    ''' <summary>
    ''' Zero is also the default value of an unset EventType variable.
    ''' </summary>
    AnyEvent = 0
    MessageReceived_SchemaValid = 1
    MessageReceived_SchemaInvalid = 2
    MessageReceived_NotValidable = 3
    SimpleMailReceived = 4
    SimpleMailSent = 5
    AttachmentSaved = 6
    MessageSent_Success = 7
    MessageSent_Failure = 8
    ErrorMessageReceived = 9
    AckReceived = 10
    AckNeverReceived = 11
End Enum
#End Region

#Region "Actions"
Public Enum ActionType
    ''' <summary>
    ''' Action codes step by ten, and no member uses the values in between.
    ''' </summary>
    ExecuteApplication = 10
    SendMail = 20
End Enum
#End Region
