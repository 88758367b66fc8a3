Imports System.Xml.Serialization

Namespace JalsaTro.BaseUtil
    ''' <summary>
    ''' オブジェクトと XML テキストの相互変換
    ''' </summary>
    Public Class XmlText

        Public Shared Function XmlConvert(ByVal obj As Object) As String
            Using sw As New IO.StringWriter
                ' The serializer is built for the runtime type of obj, so obj must not be Nothing.
                ' Reading the XML back needs that same type passed to XmlDeconvert.
                Dim xs As New XmlSerializer(obj.GetType)
                xs.Serialize(sw, obj)
                Return sw.ToString
            End Using
        End Function

        Public Shared Function XmlDeconvert(ByVal xml As String, ByVal type As Type) As Object
            Using sr As New IO.StringReader(xml)
                Dim xs As New XmlSerializer(type)
                ' Returns Object, so callers must cast the result, as Client.LoadConfig does with
                ' DirectCast.
                Return xs.Deserialize(sr)
            End Using
        End Function

        Public Shared Function ReadXmlFie(ByVal type As Type, ByVal path As String) As Object
            Return XmlDeconvert(IO.File.ReadAllText(path), type)
        End Function

        Public Shared Sub WriteXmlFile(ByVal obj As Object, ByVal path As String)
            ' Overwrites any existing file at path. ReadXmlFie with the same type reads it back.
            IO.File.WriteAllText(path, XmlConvert(obj))
        End Sub
    End Class
End Namespace
