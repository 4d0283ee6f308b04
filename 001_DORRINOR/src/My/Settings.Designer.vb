Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("smtp.tiscali.it")>  _
        Public Property SMTP_Host() As String
            Get
                Return CType(Me("SMTP_Host"),String)
            End Get
            Set
                Me("SMTP_Host") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property SMTP_Port() As Integer
            Get
                Return CType(Me("SMTP_Port"),Integer)
            End Get
            Set
                Me("SMTP_Port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SMTP_Enable_SSL() As Boolean
            Get
                Return CType(Me("SMTP_Enable_SSL"),Boolean)
            End Get
            Set
                Me("SMTP_Enable_SSL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SMTP_Username() As String
            Get
                Return CType(Me("SMTP_Username"),String)
            End Get
            Set
                Me("SMTP_Username") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SMTP_Password() As String
            Get
                Return CType(Me("SMTP_Password"),String)
            End Get
            Set
                Me("SMTP_Password") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[MODAML Message]")>  _
        Public Property SMTP_Subject() As String
            Get
                Return CType(Me("SMTP_Subject"),String)
            End Get
            Set
                Me("SMTP_Subject") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("pop.tiscali.it")>  _
        Public Property POP_Host() As String
            Get
                Return CType(Me("POP_Host"),String)
            End Get
            Set
                Me("POP_Host") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property POP_Enable_SSL() As Boolean
            Get
                Return CType(Me("POP_Enable_SSL"),Boolean)
            End Get
            Set
                Me("POP_Enable_SSL") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("110")>  _
        Public Property POP_Port() As Integer
            Get
                Return CType(Me("POP_Port"),Integer)
            End Get
            Set
                Me("POP_Port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property POP_Username() As String
            Get
                Return CType(Me("POP_Username"),String)
            End Get
            Set
                Me("POP_Username") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property POP_Password() As String
            Get
                Return CType(Me("POP_Password"),String)
            End Get
            Set
                Me("POP_Password") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogToDatabase() As Boolean
            Get
                Return CType(Me("LogToDatabase"),Boolean)
            End Get
            Set
                Me("LogToDatabase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property LogToFilesystem() As Boolean
            Get
                Return CType(Me("LogToFilesystem"),Boolean)
            End Get
            Set
                Me("LogToFilesystem") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("it-09876543210")>  _
        Public Property MyPartyID() As String
            Get
                Return CType(Me("MyPartyID"),String)
            End Get
            Set
                Me("MyPartyID") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("relay.user@mail.example")>  _
        Public Property MyEmailAddress() As String
            Get
                Return CType(Me("MyEmailAddress"),String)
            End Get
            Set
                Me("MyEmailAddress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SaveTempFile() As Boolean
            Get
                Return CType(Me("SaveTempFile"),Boolean)
            End Get
            Set
                Me("SaveTempFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=.\SQLEXPRESS;Initial Catalog=DORRINOR;Integrated Security=SSPI")>  _
        Public Property MSH2ConnectionStringUserOverride() As String
            Get
                Return CType(Me("MSH2ConnectionStringUserOverride"),String)
            End Get
            Set
                Me("MSH2ConnectionStringUserOverride") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AskBeforeSend() As Boolean
            Get
                Return CType(Me("AskBeforeSend"),Boolean)
            End Get
            Set
                Me("AskBeforeSend") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=.\SQLEXPRESS;Initial Catalog=DORRINOR;Integrated Security=SSPI")>  _
        Public ReadOnly Property MSH2ConnectionString() As String
            Get
                Return CType(Me("MSH2ConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://docs.oasis-open.org/ebxml-msg/ebms/v3.0/ns/core/200704/")>  _
        Public Property NS_eb() As String
            Get
                Return CType(Me("NS_eb"),String)
            End Get
            Set
                Me("NS_eb") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2003/05/soap-envelope")>  _
        Public Property NS_SOAP() As String
            Get
                Return CType(Me("NS_SOAP"),String)
            End Get
            Set
                Me("NS_SOAP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://docs.oasis-open.org/ebxmlcppa/cppa-3.0")>  _
        Public Property NS_tp() As String
            Get
                Return CType(Me("NS_tp"),String)
            End Get
            Set
                Me("NS_tp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2000/09/xmldsig#")>  _
        Public Property NS_ds() As String
            Get
                Return CType(Me("NS_ds"),String)
            End Get
            Set
                Me("NS_ds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.w3.org/2001/XMLSchema-instance")>  _
        Public Property NS_xsi() As String
            Get
                Return CType(Me("NS_xsi"),String)
            End Get
            Set
                Me("NS_xsi") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoCheck_Enabled() As Boolean
            Get
                Return CType(Me("AutoCheck_Enabled"),Boolean)
            End Get
            Set
                Me("AutoCheck_Enabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property AutoCheck_Time() As Integer
            Get
                Return CType(Me("AutoCheck_Time"),Integer)
            End Get
            Set
                Me("AutoCheck_Time") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://cpaeditor.example/cpaeditor/")>  _
        Public Property CPA_FastEditorUrl() As String
            Get
                Return CType(Me("CPA_FastEditorUrl"),String)
            End Get
            Set
                Me("CPA_FastEditorUrl") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("English")>  _
        Public Property GUILanguage() As String
            Get
                Return CType(Me("GUILanguage"),String)
            End Get
            Set
                Me("GUILanguage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ForwardMessages_Enabled() As Boolean
            Get
                Return CType(Me("ForwardMessages_Enabled"),Boolean)
            End Get
            Set
                Me("ForwardMessages_Enabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("relay.user@mail.example")>  _
        Public Property ForwardMessages_Address() As String
            Get
                Return CType(Me("ForwardMessages_Address"),String)
            End Get
            Set
                Me("ForwardMessages_Address") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property ReliabilityCheck_Time() As String
            Get
                Return CType(Me("ReliabilityCheck_Time"),String)
            End Get
            Set
                Me("ReliabilityCheck_Time") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<#")>  _
        Public Property Token_DelimiterStart() As String
            Get
                Return CType(Me("Token_DelimiterStart"),String)
            End Get
            Set
                Me("Token_DelimiterStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("#>")>  _
        Public Property Token_DelimiterEnd() As String
            Get
                Return CType(Me("Token_DelimiterEnd"),String)
            End Get
            Set
                Me("Token_DelimiterEnd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<\#")>  _
        Public Property Token_RegExpStart() As String
            Get
                Return CType(Me("Token_RegExpStart"),String)
            End Get
            Set
                Me("Token_RegExpStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("\#>")>  _
        Public Property Token_RegExpEnd() As String
            Get
                Return CType(Me("Token_RegExpEnd"),String)
            End Get
            Set
                Me("Token_RegExpEnd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Month")>  _
        Public Property DateFilterLevel() As String
            Get
                Return CType(Me("DateFilterLevel"),String)
            End Get
            Set
                Me("DateFilterLevel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://help.example/dorrinor/help/")>  _
        Public Property HelpUrl() As String
            Get
                Return CType(Me("HelpUrl"),String)
            End Get
            Set
                Me("HelpUrl") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SimpleMail_Enable() As Boolean
            Get
                Return CType(Me("SimpleMail_Enable"),Boolean)
            End Get
            Set
                Me("SimpleMail_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Inbox_SM")>  _
        Public Property SimpleMail_InboxFolder() As String
            Get
                Return CType(Me("SimpleMail_InboxFolder"),String)
            End Get
            Set
                Me("SimpleMail_InboxFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<ArrayOfString xmlns:xsi=""http://www.w" & _ 
            "3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")>  _
        Public Property SimpleMail_ApprovedAddresses() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("SimpleMail_ApprovedAddresses"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("SimpleMail_ApprovedAddresses") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[MODAML Document]")>  _
        Public Property SimpleMail_Subject() As String
            Get
                Return CType(Me("SimpleMail_Subject"),String)
            End Get
            Set
                Me("SimpleMail_Subject") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SimpleMail_UseApprovedAddr() As Boolean
            Get
                Return CType(Me("SimpleMail_UseApprovedAddr"),Boolean)
            End Get
            Set
                Me("SimpleMail_UseApprovedAddr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("/exp")>  _
        Public Property ExportProcessArguments() As String
            Get
                Return CType(Me("ExportProcessArguments"),String)
            End Get
            Set
                Me("ExportProcessArguments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\e.txt")>  _
        Public Property ExportProcess() As String
            Get
                Return CType(Me("ExportProcess"),String)
            End Get
            Set
                Me("ExportProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30000")>  _
        Public Property ExportPollingInterval() As String
            Get
                Return CType(Me("ExportPollingInterval"),String)
            End Get
            Set
                Me("ExportPollingInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableExportPolling() As String
            Get
                Return CType(Me("EnableExportPolling"),String)
            End Get
            Set
                Me("EnableExportPolling") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableSentPostProcess() As Boolean
            Get
                Return CType(Me("EnableSentPostProcess"),Boolean)
            End Get
            Set
                Me("EnableSentPostProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SentPostProcess() As String
            Get
                Return CType(Me("SentPostProcess"),String)
            End Get
            Set
                Me("SentPostProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EnableReceivePostProcess() As Boolean
            Get
                Return CType(Me("EnableReceivePostProcess"),Boolean)
            End Get
            Set
                Me("EnableReceivePostProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ReceivePostProcess() As String
            Get
                Return CType(Me("ReceivePostProcess"),String)
            End Get
            Set
                Me("ReceivePostProcess") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("""{0}""")>  _
        Public Property ReceivePostProcessArguments() As String
            Get
                Return CType(Me("ReceivePostProcessArguments"),String)
            End Get
            Set
                Me("ReceivePostProcessArguments") = value
            End Set
        End Property
        
        Public Sub SetUserOverride(ByVal [property] As String, ByVal value As String)
            Me([property]) = value
        End Sub
        
        Private Sub userOverride_SettingsLoaded(ByVal sender As Object, ByVal e As Global.System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            Dim prop As String
            Dim overridden As String
            
            For Each prop In userOverrides
                overridden = prop & userOverrideSuffix
                
                If (CType(Me(overridden),String).Length > 0) Then
                    Me(prop) = Me(overridden)
                End If
                
            Next
        End Sub
        
        Private Sub userOverride_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Dim prop As String
            Dim overridden As String
            
            For Each prop In userOverrides
                overridden = prop & userOverrideSuffix
                Me(prop) = Me(overridden)
            Next
        End Sub
        
        Private Shared userOverrides() As String = New String() {"MSH2ConnectionString"}
        
        Private Shared userOverrideSuffix As String = "UserOverride"
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.DORRINOR.My.MySettings
            Get
                Return Global.DORRINOR.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
