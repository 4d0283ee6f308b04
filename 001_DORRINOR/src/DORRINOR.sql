-- DORRINOR database schema (SQL Server). Create the database DORRINOR, then run this script in it.

CREATE TABLE EventConfig (
    ID              INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Enabled         BIT NOT NULL,
    Name            NVARCHAR(100) NOT NULL,
    EventType       NVARCHAR(100) NOT NULL,
    ActionType      NVARCHAR(100) NOT NULL,
    MainArgument    NVARCHAR(200) NOT NULL,
    OtherArguments  NVARCHAR(MAX) NOT NULL
);

-- received messages
CREATE TABLE InBox (
    ID                  INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    messageID           NVARCHAR(255) NOT NULL,
    timeStamp           DATETIME NOT NULL DEFAULT GETDATE(),
    addressFrom         NVARCHAR(255) NULL,
    addressTo           NVARCHAR(255) NULL,
    partyIdFrom         NVARCHAR(100) NULL,
    partyIdTo           NVARCHAR(100) NULL,
    conversationId      NVARCHAR(255) NULL,
    refToMessageId      NVARCHAR(255) NULL,
    businessState       INT NOT NULL DEFAULT 0,
    PayloadDescription  NVARCHAR(255) NULL,
    SOAPAction          NVARCHAR(255) NULL,
    SOAPStart           NVARCHAR(255) NULL,
    SOAPMessage         NVARCHAR(MAX) NULL,
    SOAPPayload         NVARCHAR(MAX) NULL,
    EBMSService         NVARCHAR(255) NULL,
    transport           NVARCHAR(10) NULL,
    signed              BIT NOT NULL DEFAULT 0,
    encrypted           BIT NOT NULL DEFAULT 0,
    ackSent             BIT NOT NULL DEFAULT 0,
    inHasErrors         BIT NOT NULL DEFAULT 0,
    errorDescription    NVARCHAR(MAX) NULL,
    deleted             BIT NOT NULL DEFAULT 0,
    source              NVARCHAR(255) NULL,
    sourceFilename      NVARCHAR(255) NULL
);

-- sent messages; a row is first inserted as a placeholder, then filled when the message is sent
CREATE TABLE SentBox (
    ID                  INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    messageId           NVARCHAR(255) NULL,
    timeStamp           DATETIME NOT NULL DEFAULT GETDATE(),
    addressFrom         NVARCHAR(255) NULL,
    addressTo           NVARCHAR(255) NULL,
    partyIdFrom         NVARCHAR(100) NULL,
    partyIdTo           NVARCHAR(100) NULL,
    conversationId      NVARCHAR(255) NULL,
    refToMessageId      NVARCHAR(255) NULL,
    businessState       INT NOT NULL DEFAULT 0,
    PayloadDescription  NVARCHAR(255) NULL,
    SOAPAction          NVARCHAR(255) NULL,
    SOAPStart           NVARCHAR(255) NULL,
    SOAPMessage         NVARCHAR(MAX) NULL,
    SOAPPayload         NVARCHAR(MAX) NULL,
    EBMSService         NVARCHAR(255) NULL,
    transport           NVARCHAR(10) NULL,
    signed              BIT NOT NULL DEFAULT 0,
    encrypted           BIT NOT NULL DEFAULT 0,
    ackReceived         BIT NOT NULL DEFAULT 0,
    outHasErrors        BIT NOT NULL DEFAULT 0,
    errorDescription    NVARCHAR(MAX) NULL,
    deleted             BIT NOT NULL DEFAULT 0,
    sourceFilename      NVARCHAR(255) NULL
);

-- sent messages whose receipt (ack) is awaited; retryInterval is the CPA's RetryInterval (xs:duration)
CREATE TABLE WaitForAck (
    ID              INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    messageId       NVARCHAR(255) NOT NULL,
    sentboxId       INT NOT NULL,
    lastSent        DATETIME NOT NULL DEFAULT GETDATE(),
    retriesLeft     INT NOT NULL,
    retryInterval   NVARCHAR(50) NOT NULL
);

CREATE TABLE Logs (
    logID       INT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    dateTime    DATETIME NOT NULL DEFAULT GETDATE(),
    entryType   NVARCHAR(50) NOT NULL,
    caller      NVARCHAR(255) NULL,
    message     NVARCHAR(MAX) NULL
);
