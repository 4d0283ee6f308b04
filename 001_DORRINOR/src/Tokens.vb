''' <summary>
''' Names seventeen tokens whose implicit values count up from zero, MyPartyID 0 to AttachmentFname
''' 16, so inserting a member renumbers every later one.
''' </summary>
Public Enum Tokens
    MyPartyID
    DateTimeISO
    MSH2Folder
    EventName
    SenderPartyID
    SenderAddress
    RecvPartyID
    RecvAddress
    MessageID
    MsgNumber
    RefMessageID
    ConversationID
    PayloadDesc
    BusinessState
    DocFilename
    FullDocFname
    AttachmentFname
End Enum
