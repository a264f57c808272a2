' Extends the generic Dictionary with IXmlSerializable so XmlSerializer can store it as a sequence
' of item elements. Each item holds a key element and a value element, whose contents are
' serialized by XmlSerializer for TKey and TValue. WriteXml emits only the items and leaves the
' wrapper element to the caller, while ReadXml consumes the wrapper's start and end tags, so the
' two are meant to be used as a pair.
Imports System
Imports System.Xml.Serialization
Imports System.Xml

<XmlRoot("dictionary")> _
Public Class SerializableDictionary(Of TKey, TValue)
    Inherits Generic.Dictionary(Of TKey, TValue)
    Implements IXmlSerializable

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal capacity As Integer)
        MyBase.new(capacity)
    End Sub
#End Region

#Region "Public Methods"

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
        Dim keySerializer As New XmlSerializer(GetType(TKey))
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        ' IsEmptyElement is captured before Read, since an empty wrapper such as <dictionary/> has
        ' no end tag and, after Read, the flag would describe the next node instead.
        Dim wasEmpty As Boolean = reader.IsEmptyElement
        reader.Read()

        If wasEmpty Then Return

        Do While reader.NodeType <> XmlNodeType.EndElement
            reader.ReadStartElement("item")

            reader.ReadStartElement("key")
            Dim key As TKey = CType(keySerializer.Deserialize(reader), TKey)
            reader.ReadEndElement()

            reader.ReadStartElement("value")
            Dim value As TValue = CType(valueSerializer.Deserialize(reader), TValue)
            reader.ReadEndElement()

            ' Add throws on a repeated key, so XML holding the same key twice fails to load rather
            ' than keeping the later value.
            Me.Add(key, value)

            reader.ReadEndElement()
            ' MoveToContent skips whitespace between items so the loop test sees either the next
            ' item or the wrapper's end tag.
            reader.MoveToContent()
        Loop

        ' Consumes the wrapper's end tag, leaving the reader positioned after this dictionary for
        ' the caller.
        reader.ReadEndElement()
    End Sub

    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
        Dim keySerializer As New XmlSerializer(GetType(TKey))
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        ' Items are written in the dictionary's enumeration order, and ReadXml adds them back in
        ' that same order.
        For Each key As TKey In Keys
            writer.WriteStartElement("item")

            writer.WriteStartElement("key")
            keySerializer.Serialize(writer, key)
            writer.WriteEndElement()

            writer.WriteStartElement("value")
            Dim value As TValue = Me(key)
            valueSerializer.Serialize(writer, value)
            writer.WriteEndElement()

            writer.WriteEndElement()
        Next
    End Sub



    ''' <summary>
    ''' Allows object initialization by making the Add method chainable
    ''' </summary>
    ''' <returns>returns itself so that you can chain multiple calls</returns>
    Public Function AddLinkable(ByVal key As TKey, ByVal value As TValue) As SerializableDictionary(Of TKey, TValue)
        Add(key, value)
        Return Me
    End Function

#End Region
End Class
