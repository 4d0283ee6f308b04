Imports System.Xml
Imports System.Xml.Schema

Namespace Global.SharedComponents

    Public Module Utilities

        ''' <summary>
        ''' Validates a document against the XSDs in the schemas folder. schemaLocation is either one
        ''' schema location or an xsi:schemaLocation list of "namespace location" pairs; each
        ''' location is looked up by its file name in Application.StartupPath\schemas\. Returns False,
        ''' with the reasons in errors, when the document is missing, a schema cannot be read or the
        ''' document does not match.
        ''' </summary>
        Public Function ValidateXmlDocument(ByVal xml As XmlDocument, ByVal schemaLocation As String, ByRef errors As String) As Boolean
            errors = ""
            If xml Is Nothing Then
                errors = "No document to validate"
                Return False
            End If
            Dim tokens() As String = ("" & schemaLocation).Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
            Dim settings As New XmlReaderSettings
            settings.ValidationType = ValidationType.Schema
            Dim collected As String = ""
            AddHandler settings.ValidationEventHandler, Sub(sender As Object, e As ValidationEventArgs) collected &= e.Message & vbCrLf
            Try
                For i As Integer = If(tokens.Length > 1, 1, 0) To tokens.Length - 1 Step 2
                    settings.Schemas.Add(Nothing, System.IO.Path.Combine(Application.StartupPath, "schemas", System.IO.Path.GetFileName(tokens(i).Replace("\", "/"))))
                Next
                ' The reader only warns about a root element of a namespace no schema has.
                If Not settings.Schemas.Contains(xml.DocumentElement.NamespaceURI) Then collected &= "No schema for namespace """ & xml.DocumentElement.NamespaceURI & """" & vbCrLf
                Using reader As XmlReader = XmlReader.Create(New XmlNodeReader(xml), settings)
                    While reader.Read()
                    End While
                End Using
            Catch ex As Exception
                collected &= ex.Message & vbCrLf
            End Try
            errors = collected
            Return errors = ""
        End Function

        ''' <summary>
        ''' The date as an ISO 8601 UTC time, e.g. 2024-05-01T10:20:30Z.
        ''' </summary>
        Public Function DateToISO8601(ByVal value As Date) As String
            Return value.ToUniversalTime.ToString("yyyy-MM-dd\THH:mm:ss\Z", Globalization.CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
