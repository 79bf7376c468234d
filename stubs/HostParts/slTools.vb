' Stand-in for the host's slTools library: XML configuration files and a separated-list builder.
Imports System.IO
Imports System.Xml.Serialization

Namespace Syvoza.slTools

    Public Class cXMLConfig

        ''' <summary>
        ''' Reads an object of defaultValue's type from the XML file; returns defaultValue when the
        ''' file does not exist.
        ''' </summary>
        Public Shared Function LoadConfig(file As String, defaultValue As Object) As Object
            If Not IO.File.Exists(file) Then Return defaultValue
            Using reader As New StreamReader(file)
                Return New XmlSerializer(defaultValue.GetType()).Deserialize(reader)
            End Using
        End Function

        Public Shared Sub SaveConfig(file As String, config As Object)
            Using writer As New StreamWriter(file)
                Dim serializer As New XmlSerializer(config.GetType())
                serializer.Serialize(writer, config)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Builds "A;B;C" from the elements added, with the separator given.
    ''' </summary>
    Public Class cStringSeparator
        Private ReadOnly separator As String
        Private ReadOnly elements As New List(Of String)

        Public Sub New(separator As String)
            Me.separator = separator
        End Sub

        Public Sub AddElement(element As String)
            elements.Add(element)
        End Sub

        Public Function Build() As String
            Return String.Join(separator, elements)
        End Function
    End Class

End Namespace
