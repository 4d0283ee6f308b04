' SKELETON (contract only) - to be replaced by the real implementation.
Imports System.Xml

Namespace Global.SharedComponents

    Public Module Utilities
        Public Function ValidateXmlDocument(ByVal xml As XmlDocument, ByVal schemaLocation As String, ByRef errors As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function DateToISO8601(ByVal value As Date) As String
            Throw New NotImplementedException()
        End Function
    End Module

End Namespace
