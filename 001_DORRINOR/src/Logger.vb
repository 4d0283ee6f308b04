Namespace Global.SharedComponents

    ''' <summary>
    ''' The program's log: one file a day in the Logs folder (LogToFilesystem) and the Logs table
    ''' (LogToDatabase), each entry with its time, type, the calling method and the text.
    ''' </summary>
    Public Class Logger
        Public Shared Sub AddEntry(ByVal entryType As LogEntryType, ByVal text As String)
            Dim entryTime As Date = Now
            Dim caller As String = New StackFrame(1).GetMethod.Name
            Try
                If My.Settings.LogToFilesystem Then
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Logs\" & entryTime.ToString("yyyy-MM-dd") & ".log", _
                        entryTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & entryType.ToString & vbTab & caller & vbTab & text & vbCrLf, True)
                End If
                If My.Settings.LogToDatabase Then
                    Dim adapter As New DS_LogsTableAdapters.LogsTableAdapter
                    adapter.Insert(entryTime, entryType.ToString, caller, text)
                End If
            Catch ex As Exception
                ' a log entry that cannot be written does not stop the job that logs it
            End Try
        End Sub
    End Class

End Namespace
