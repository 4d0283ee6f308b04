''' <summary>
''' Loads the Logs table into the viewer's dataset, warning first if database logging is off, then
''' applies the saved date filter level to the timestamp column.
''' </summary>
Public Class frmLogViewer

    Private Sub frmLogViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If My.Settings.LogToDatabase = False Then
            ' Only culture names exactly "en" or "it" get a warning.
            If My.Application.UICulture.Name = "en" Then
                MsgBox("Warning: database logging is disabled in settings", MsgBoxStyle.Exclamation, Application.ProductName)
            End If
            If My.Application.UICulture.Name = "it" Then
                MsgBox("Attenzione: il log su database è disabilitato nelle impostazioni", MsgBoxStyle.Exclamation, Application.ProductName)
            End If
        End If
        Me.LogsTableAdapter.Fill(Me.DS_Logs.Logs)
        ' Parsing ignores case but throws on unknown names.
        logviewTimestamp.DateFilterLevel = CType([Enum].Parse(GetType(DataGridViewAutoFilter.DataGridViewAutoFilterColumnHeaderCell.enumDateFilterLevel), My.Settings.DateFilterLevel, True), DataGridViewAutoFilter.DataGridViewAutoFilterColumnHeaderCell.enumDateFilterLevel)

    End Sub
End Class
