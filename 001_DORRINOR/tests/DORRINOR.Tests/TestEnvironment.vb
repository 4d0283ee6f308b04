' Shared test setup: points the program's settings at the servers .ci/run starts on this machine
' (SQL Server stand-in, SMTP and POP3), the same way a user's configuration does.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestEnvironment

    Public ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("DORRINOR_TEST_DB"),
        "Data Source=127.0.0.1,14330;Initial Catalog=DORRINOR;User ID=sa;Password=Dorrinor#Test1;Encrypt=False")

    ''' <summary>Points the settings at the local servers, as party user1 (mailbox user1@example.test).</summary>
    Public Sub UseLocalServers()
        Dim s = DORRINOR.My.MySettings.Default
        s("MSH2ConnectionString") = ConnectionString
        s.SMTP_Host = "127.0.0.1"
        s.SMTP_Port = 2525
        s.SMTP_Enable_SSL = False
        s.SMTP_Username = Nothing
        s.SMTP_Password = Nothing
        s.POP_Host = "127.0.0.1"
        s.POP_Port = 2110
        s.POP_Enable_SSL = False
        s.POP_Username = "user1"
        s.POP_Password = "secret1"
        s.MyEmailAddress = "user1@example.test"
    End Sub

End Module
