''' <summary>
''' Each argument such as DeleteTask=True is an answer kept under that eConfirmations member;
''' every other argument is hotkey text, read with the current culture. The answers are then
''' written as XML and read back.
''' </summary>
Module Program

    Sub Main(ByVal args As String())

        Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(HotkeyInfo))
        Dim answers As New SerializableDictionary(Of eConfirmations, Boolean)

        For Each arg As String In args

            Dim parts As String() = arg.Split("="c)
            If parts.Length = 2 AndAlso [Enum].IsDefined(GetType(eConfirmations), parts(0)) AndAlso _
               (parts(1) = "True" Or parts(1) = "False") Then
                answers.AddLinkable(CType([Enum].Parse(GetType(eConfirmations), parts(0)), eConfirmations), CBool(parts(1)))
                Continue For
            End If

            Try
                Dim hotkey As HotkeyInfo = CType(converter.ConvertFromString(arg), HotkeyInfo)
                Console.WriteLine("KeyCode={0} Control={1} Alt={2} Shift={3} Win={4}", hotkey.KeyCode, hotkey.Control, hotkey.Alt, hotkey.Shift, hotkey.Win)
                Console.WriteLine(converter.ConvertToString(hotkey))
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try

        Next

        Dim serializer As New XmlSerializer(GetType(SerializableDictionary(Of eConfirmations, Boolean)))
        Dim xml As New IO.StringWriter()
        serializer.Serialize(xml, answers)
        Console.WriteLine(xml.ToString())

        Dim readBack As SerializableDictionary(Of eConfirmations, Boolean) = CType(serializer.Deserialize(New IO.StringReader(xml.ToString())), SerializableDictionary(Of eConfirmations, Boolean))
        For Each entry As KeyValuePair(Of eConfirmations, Boolean) In readBack
            Console.WriteLine("{0} = {1}", entry.Key, entry.Value)
        Next

    End Sub

End Module
