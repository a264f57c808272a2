' Represents a hotkey as an immutable structure of one Keys code plus Control, Alt, Shift and Win
' flags, and supplies the TypeConverter through which designers and property grids edit it. The
' converter turns a value into culture-dependent text of five list-separated parts and back. It
' also produces an InstanceDescriptor naming the five-argument constructor for generated code.
' When a grid edits one sub-property, it rebuilds the whole value from a dictionary of the five
' property values. GetProperties, CreateInstance and the converter all depend on the exact
' property names KeyCode, Control, Alt, Shift and Win.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Xml.Serialization


#Region "Classes"

' /////////////////////////
' /////   HOTKEY INFO ////// 
' /////////////////////////
<TypeConverter(GetType(HotkeyInfoConverter))> _
Public Structure HotkeyInfo

    ''' <summary>
    ''' Fields are ReadOnly and set only by the constructor, so changing a hotkey means building a
    ''' new HotkeyInfo; a default instance has KeyCode 0 (Keys.None) and every flag False.
    ''' </summary>
    Private ReadOnly kKeyCode As Keys
    Private ReadOnly bControl As Boolean
    Private ReadOnly bAlt As Boolean
    Private ReadOnly bShift As Boolean
    Private ReadOnly bWin As Boolean


    <System.Reflection.Obfuscation(Feature:="renaming", Exclude:=True)> _
    Public ReadOnly Property KeyCode() As Keys
        Get
            Return kKeyCode
        End Get
    End Property

    <System.Reflection.Obfuscation(Feature:="renaming", Exclude:=True)> _
    Public ReadOnly Property Control() As Boolean
        Get
            Return bControl
        End Get
    End Property

    <System.Reflection.Obfuscation(Feature:="renaming", Exclude:=True)> _
    Public ReadOnly Property Alt() As Boolean
        Get
            Return bAlt
        End Get
    End Property


    <System.Reflection.Obfuscation(Feature:="renaming", Exclude:=True)> _
    Public ReadOnly Property Shift() As Boolean
        Get
            Return bShift
        End Get
    End Property

    <System.Reflection.Obfuscation(Feature:="renaming", Exclude:=True)> _
    Public ReadOnly Property Win() As Boolean
        Get
            Return bWin
        End Get
    End Property

    ''' <summary>
    ''' The parameter order here is the order used by the text form, the InstanceDescriptor
    ''' arguments and the GetProperties sort.
    ''' </summary>
    Public Sub New(ByVal paramKeyCode As Keys, _
           ByVal paramControl As Boolean, _
           ByVal paramAlt As Boolean, _
           ByVal paramShift As Boolean, _
           ByVal paramWin As Boolean)


        kKeyCode = paramKeyCode
        bControl = paramControl
        bAlt = paramAlt
        bShift = paramShift
        bWin = paramWin

    End Sub

End Structure


' ////////////////////////////////
' /////   HOTKEY INFO CONVERTER ///////
' ////////////////////////////////
Public Class HotkeyInfoConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean

        ' Strings are the only source added beyond the base converter, matching ConvertFrom, which
        ' parses strings and hands everything else to the base.
        If sourceType Is GetType(String) Then
            Return True
        End If

        Return MyBase.CanConvertFrom(context, sourceType)

    End Function

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean

        ' InstanceDescriptor is added so designer serialization can emit a constructor call;
        ' conversion to String is already reported by the base TypeConverter.
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            Return True
        End If

        Return MyBase.CanConvertTo(context, destinationType)

    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As [Object]) As [Object]

        Dim valueStr As String

        valueStr = TryCast(value, String)

        If valueStr IsNot Nothing Then

            Dim valueTrim As String = valueStr.Trim()
            ' Blank or whitespace-only text yields Nothing rather than an exception, so callers
            ' get a null result instead of a default HotkeyInfo.
            If valueTrim.Length = 0 Then
                Return Nothing
            End If

            If culture Is Nothing Then
                ' Falling back to the thread culture matches ConvertTo, which applies the same
                ' fallback when formatting, so text written and read on one thread uses the same
                ' separator.
                culture = System.Threading.Thread.CurrentThread.CurrentCulture
            End If

            ' Only the first character of the list separator is used; with a comma separator, "A,
            ' True, False, False, False" splits into five tokens, and the leading spaces are left
            ' for the element converters.
            Dim sep As Char = culture.TextInfo.ListSeparator(0)

            Dim strings As String() = valueTrim.Split(sep)

            ' define values objects
            Dim values As Object() = New Object(strings.Length - 1) {}

            ' create type converters
            Dim keyConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Keys))
            Dim boolConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Boolean))

            ' convert values object
            For indConvert As Integer = 0 To values.Length - 1

                ' convert component
                values(indConvert) = If(indConvert = 0, keyConverter, boolConverter).ConvertFromString(context, culture, strings(indConvert))

            Next

            ' return object
            If values.Length = 5 Then
                Return New HotkeyInfo(CType(values(0), Keys), CBool(values(1)), CBool(values(2)), _
                 CBool(values(3)), CBool(values(4)))
            End If

            ' throw cast exception
            Throw New ArgumentException(String.Format("Text ""{0}"" cannot be parsed. The expected text format is ""{1}"".", valueTrim, "keyCode, control, alt, shift, win"))
        End If

        Return MyBase.ConvertFrom(context, culture, value)

    End Function


    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As [Object], ByVal destinationType As Type) As [Object]

        If destinationType Is Nothing Then
            Throw New ArgumentNullException("destinationType")
        End If

        ' Conversion is handled here only for HotkeyInfo values; any other value, including
        ' Nothing, goes to the base ConvertTo.
        If TypeOf value Is HotkeyInfo Then

            If destinationType Is GetType(String) Then
                Dim sourceObject As HotkeyInfo

                If value Is Nothing Then
                    sourceObject = New HotkeyInfo
                Else
                    sourceObject = CType(value, HotkeyInfo)
                End If

                If culture Is Nothing Then
                    culture = System.Threading.Thread.CurrentThread.CurrentCulture
                End If

                ' The separator is the list separator plus a space, so with a comma separator the
                ' output looks like "A, True, False, False, False", which ConvertFrom splits back
                ' on the comma.
                Dim sep As String = culture.TextInfo.ListSeparator + " "
                Dim keyConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Keys))
                Dim boolConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Boolean))
                Dim values As String() = New String(4) {}
                Dim ind As Integer = 0
                values(ind) = keyConverter.ConvertToString(context, culture, sourceObject.KeyCode)
                ind += 1
                values(ind) = boolConverter.ConvertToString(context, culture, sourceObject.Control)
                ind += 1
                values(ind) = boolConverter.ConvertToString(context, culture, sourceObject.Alt)
                ind += 1
                values(ind) = boolConverter.ConvertToString(context, culture, sourceObject.Shift)
                ind += 1
                values(ind) = boolConverter.ConvertToString(context, culture, sourceObject.Win)
                ind += 1
                Return String.Join(sep, values)

            End If

            If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
                Dim sourceObject As HotkeyInfo

                If value Is Nothing Then
                    sourceObject = New HotkeyInfo
                Else
                    sourceObject = CType(value, HotkeyInfo)
                End If

                ' The constructor is looked up by its exact parameter types, so changing the
                ' constructor's signature leaves ctor as Nothing and sends the call to the base
                ' ConvertTo.
                Dim ctor As System.Reflection.ConstructorInfo = GetType(HotkeyInfo).GetConstructor(New Type() {GetType(Keys), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean)})

                If ctor IsNot Nothing Then
                    ' Arguments follow the constructor's parameter order so generated code
                    ' recreates the same hotkey.
                    Return New System.ComponentModel.Design.Serialization.InstanceDescriptor(ctor, New Object() {sourceObject.KeyCode, sourceObject.Control, sourceObject.Alt, sourceObject.Shift, sourceObject.Win})
                End If
            End If

        End If

        Return MyBase.ConvertTo(context, culture, value, destinationType)

    End Function


    Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal propertyValues As IDictionary) As [Object]

        If propertyValues Is Nothing Then
            Throw New ArgumentNullException("propertyValues")
        End If

        ' The dictionary is keyed by property name, so these lookups must match the HotkeyInfo
        ' property names exactly.
        Dim keyCodeObj As Object = propertyValues("KeyCode")
        Dim controlObj As Object = propertyValues("Control")
        Dim altObj As Object = propertyValues("Alt")
        Dim shiftObj As Object = propertyValues("Shift")
        Dim winObj As Object = propertyValues("Win")

        ' Every entry must be present and already of its property's type; a missing or wrongly
        ' typed value throws rather than falling back to a default.
        If keyCodeObj Is Nothing Or controlObj Is Nothing Or altObj Is Nothing Or _
           shiftObj Is Nothing Or winObj Is Nothing Or _
            Not TypeOf keyCodeObj Is Keys Or Not TypeOf controlObj Is Boolean Or _
            Not TypeOf altObj Is Boolean Or Not TypeOf shiftObj Is Boolean Or Not TypeOf winObj Is Boolean Then

            Throw New ArgumentException("IDictionary parameter contains at least one entry that is not valid. Ensure all values are consistent with the object's properties.")
        End If

        Return New HotkeyInfo(CType(keyCodeObj, Keys), CBool(controlObj), _
                               CBool(altObj), CBool(shiftObj), _
                               CBool(winObj))

    End Function


    Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean

        ' Returning True makes the grid rebuild the structure through CreateInstance whenever a
        ' sub-property changes, since the read-only properties cannot be assigned.
        Return True

    End Function

    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As [Object], ByVal attributes As Attribute()) As PropertyDescriptorCollection

        Dim propDescs As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(HotkeyInfo), attributes)

        ' Sorting by this explicit list shows the properties in constructor order instead of
        ' alphabetical order (Alt, Control, KeyCode, Shift, Win).
        Return propDescs.Sort(New String() {"KeyCode", "Control", "Alt", "Shift", "Win"})

    End Function


    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean

        ' Reporting support lets the property grid expand a HotkeyInfo into its five
        ' sub-properties.
        Return True

    End Function

End Class

#End Region
