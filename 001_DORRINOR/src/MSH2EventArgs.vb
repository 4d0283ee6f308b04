Imports Microsoft.VisualBasic
#Region " Imports "

Imports System

#End Region ' Imports

''' <summary>
''' Event data for a message event: the message itself and, when an attachment was saved first,
''' that file's name.
''' </summary>
Public Class MSH2EventArgs : Inherits EventArgs

#Region " Fields "

    Public ReadOnly MSH2Message As Message

    ''' <summary>
    ''' Name of the saved attachment file, if the attachment was saved before the event was raised
    ''' </summary>
    Public ReadOnly SavedFilename As String

#End Region ' Fields

#Region " Constructors "

    Public Sub New(ByVal message As Message)
        Me.MSH2Message = message
        ' An empty string marks that no attachment was saved.
        Me.SavedFilename = ""
    End Sub

    Public Sub New(ByVal message As Message, ByVal AttachmentSavedFilename As String)
        Me.MSH2Message = message
        Me.SavedFilename = AttachmentSavedFilename
    End Sub

#End Region ' Constructors

End Class ' MSH2EventArgs
