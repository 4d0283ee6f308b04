Namespace Global.SharedComponents

    Public Enum MessageType
        UserMessage
        ErrorMessage
        Acknowledge
    End Enum

    Public Enum TransportProtocol
        SMTP
        HTTP
    End Enum

    Public Enum SchemaValidity
        NotTested
        Valid
        Invalid
    End Enum

    ''' <summary>
    ''' In and Out are the short names of Inbound and Outbound.
    ''' </summary>
    Public Enum MessageDirection
        Inbound
        Outbound
        [In] = Inbound
        Out = Outbound
    End Enum

    ''' <summary>
    ''' SignalOnly is zero, the value CPA.Load resets to before reading the packaging.
    ''' </summary>
    Public Enum MessageParts
        SignalOnly
        PayloadOnly
        SignalAndAttachments
    End Enum

    Public Enum MessageSecurityLevel
        SSLOnly
        PayloadSigned
        PayloadEncrypted
        Full
    End Enum

    Public Enum LogEntryType
        Debug
        Warning
        [Error]
        SystemWarning
    End Enum

End Namespace
