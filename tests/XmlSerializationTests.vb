''' <summary>
''' Round-trips values through XmlSerializer with one helper that writes to a StringWriter, passes
''' the XML text back through its ByRef argument, and deserializes that same text. The dictionary
''' test checks that eConfirmations keys are written by name inside enum elements, that the
''' read-back dictionary equals the original, and that an empty dictionary reads back empty. The
''' enum test checks that a lone eMain_AttachmentsPanel_Columns value also goes out as its name in
''' an enum element and reads back unchanged.
''' </summary>
Public Class XmlSerializationTests

    ''' <summary>
    ''' Writes the value with XmlSerializer, hands back the XML written, and reads it back.
    ''' </summary>
    Private Shared Function WriteAndRead(Of T)(ByVal value As T, ByRef xml As String) As T
        Dim serializer As New XmlSerializer(GetType(T))
        Using writer As New IO.StringWriter()
            serializer.Serialize(writer, value)
            xml = writer.ToString()
        End Using
        Using reader As New IO.StringReader(xml)
            Return CType(serializer.Deserialize(reader), T)
        End Using
    End Function

    <Fact>
    Public Sub DictionaryIsWrittenAndReadBack()
        Dim answers As SerializableDictionary(Of eConfirmations, Boolean) = New SerializableDictionary(Of eConfirmations, Boolean)() _
            .AddLinkable(eConfirmations.DeleteTask, True) _
            .AddLinkable(eConfirmations.ExitSTDL, False)
        Dim xml As String = Nothing

        Dim readBack As SerializableDictionary(Of eConfirmations, Boolean) = WriteAndRead(answers, xml)
        Assert.Contains("<enum>DeleteTask</enum>", xml)
        Assert.Contains("<enum>ExitSTDL</enum>", xml)
        Assert.Equal(answers, readBack)

        Assert.Empty(WriteAndRead(New SerializableDictionary(Of eConfirmations, Boolean)(), xml))
    End Sub

    <Fact>
    Public Sub EnumIsWrittenAndReadByName()
        Dim xml As String = Nothing

        Assert.Equal(eMain_AttachmentsPanel_Columns.Type, WriteAndRead(eMain_AttachmentsPanel_Columns.Type, xml))
        Assert.Contains("<enum>Type</enum>", xml)
    End Sub

End Class
