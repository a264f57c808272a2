''' <summary>
''' Checks the TypeConverter that TypeDescriptor returns for HotkeyInfo on three paths: text in both
''' directions, an InstanceDescriptor for designer code, and property-grid editing through
''' GetProperties and CreateInstance. Each test converts a HotkeyInfo and compares the result with
''' Assert.Equal, so the tests pass only if two HotkeyInfo values with the same five settings count
''' as equal. Every test shares the one converter field and none changes it.
''' </summary>
Public Class HotkeyInfoConverterTests

    Private ReadOnly converter As TypeConverter = TypeDescriptor.GetConverter(GetType(HotkeyInfo))

    <Fact>
    Public Sub TextIsWrittenAndReadWithTheCultureListSeparator()
        Dim hotkey As New HotkeyInfo(Keys.F5, True, False, True, False)

        ' en-US lists with a comma, so the key comes first, then Control, Alt, Shift and Win in
        ' constructor order, each joined by ", ".
        Dim english As New Globalization.CultureInfo("en-US")
        Dim textEnglish As String = converter.ConvertToString(Nothing, english, hotkey)
        Assert.Equal("F5, True, False, True, False", textEnglish)
        Assert.Equal(hotkey, CType(converter.ConvertFromString(Nothing, english, textEnglish), HotkeyInfo))

        ' de-DE lists with a semicolon, so reading this text back works only if the converter
        ' splits on the separator of the culture it is given.
        Dim german As New Globalization.CultureInfo("de-DE")
        Dim textGerman As String = converter.ConvertToString(Nothing, german, hotkey)
        Assert.Equal("F5; True; False; True; False", textGerman)
        Assert.Equal(hotkey, CType(converter.ConvertFromString(Nothing, german, textGerman), HotkeyInfo))
    End Sub

    <Fact>
    Public Sub BadTextIsRefused()
        Dim culture As New Globalization.CultureInfo("en-US")

        ' Text of only spaces gives Nothing instead of an exception.
        Assert.Null(converter.ConvertFromString(Nothing, culture, "   "))

        ' Two parts instead of five are refused, and the message shows the expected layout.
        Dim wrongCount As ArgumentException = Assert.Throws(Of ArgumentException)(Function() converter.ConvertFromString(Nothing, culture, "A, True"))
        Assert.Contains("""keyCode, control, alt, shift, win""", wrongCount.Message)

        ' The Boolean converter refuses the part before the part count is looked at.
        Assert.Throws(Of FormatException)(Function() converter.ConvertFromString(Nothing, culture, "A, True, yes, False, False"))
    End Sub

    <Fact>
    Public Sub InstanceDescriptorRebuildsTheHotkeyThroughItsConstructor()
        Dim hotkey As New HotkeyInfo(Keys.Delete, False, True, False, True)

        Assert.True(converter.CanConvertTo(GetType(InstanceDescriptor)))
        Dim descriptor As InstanceDescriptor = CType(converter.ConvertTo(hotkey, GetType(InstanceDescriptor)), InstanceDescriptor)

        Assert.IsAssignableFrom(Of Reflection.ConstructorInfo)(descriptor.MemberInfo)
        Assert.Equal(hotkey, CType(descriptor.Invoke(), HotkeyInfo))
    End Sub

    <Fact>
    Public Sub PropertyGridRebuildsTheHotkeyFromEditedValues()
        ' An empty HotkeyInfo is enough to ask for the properties, which must come in this order.
        Dim names As String() = converter.GetProperties(New HotkeyInfo()).Cast(Of PropertyDescriptor)().Select(Function(p) p.Name).ToArray()
        Assert.Equal(New String() {"KeyCode", "Control", "Alt", "Shift", "Win"}, names)

        Assert.True(converter.GetCreateInstanceSupported())
        Dim values As New Hashtable From {{"KeyCode", Keys.F2}, {"Control", True}, {"Alt", False}, {"Shift", False}, {"Win", True}}
        Assert.Equal(New HotkeyInfo(Keys.F2, True, False, False, True), CType(converter.CreateInstance(values), HotkeyInfo))

        ' A String where a Boolean is expected is refused rather than converted, and so is a
        ' missing key.
        values("Alt") = "False"
        Assert.Throws(Of ArgumentException)(Function() converter.CreateInstance(values))
        values.Remove("Alt")
        Assert.Throws(Of ArgumentException)(Function() converter.CreateInstance(values))
    End Sub

End Class
