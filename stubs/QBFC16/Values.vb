' Stand-in for the accounting package's SDK (QBFC16): the value fields of request and ret objects
' (text, ids, amounts, quantities, dates, flags, numbers and enumerations) with the calls the
' program makes on them. A request sets them; a ret has them filled from the company file.
Imports System.Globalization

Namespace Interop.QBFC16

    ''' <summary>One value of a request or ret object. Unset until SetValue or SetAsString.</summary>
    Public MustInherit Class QBValue
        ''' <summary>The value as its .NET type, Nothing while unset.</summary>
        Friend Raw As Object

        Public Sub SetValue(ByVal pValue As Object, Optional ByVal pDateOnly As Boolean = False)
            Raw = ToRaw(pValue)
        End Sub

        Public Sub SetAsString(ByVal pValue As String)
            Raw = ToRaw(pValue)
        End Sub

        Public Function GetAsString() As String
            If Raw Is Nothing Then Return ""
            Return ToText()
        End Function

        Public Function IsSet() As Boolean
            Return Raw IsNot Nothing
        End Function

        ''' <summary>Sets the field to an empty text (present, but blank).</summary>
        Public Sub SetEmpty()
            Raw = ""
        End Sub

        Public Sub Unset()
            Raw = Nothing
        End Sub

        ''' <summary>The stand-in keeps text of any length: 0 means no limit is known.</summary>
        Public Function GetMaxLength() As Integer
            Return 0
        End Function

        Public Function GetMaxLengthByEdition(ByVal pEdition As ENQuickBooksEdition) As Integer
            Return 0
        End Function

        ''' <summary>Converts what the program or the company file hands in to the field's type.</summary>
        Friend MustOverride Function ToRaw(ByVal pValue As Object) As Object

        ''' <summary>The text form kept in the company file and shown by GetAsString.</summary>
        Friend Overridable Function ToText() As String
            Return CStr(Raw)
        End Function

        Protected Shared Function ToDouble(ByVal pValue As Object) As Double
            If TypeOf pValue Is String Then
                Dim d As Double
                Dim s As String = CStr(pValue).Trim()
                If Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
                Return Double.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture)
            End If
            Return CDbl(pValue)
        End Function

        Protected Shared Function ToDate(ByVal pValue As Object) As Date
            If TypeOf pValue Is Date Then Return CDate(pValue)
            Dim s As String = CStr(pValue).Trim()
            Dim d As Date
            If Date.TryParseExact(s, {"yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:sszzz"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return CDate(s)
        End Function
    End Class

    ''' <summary>A value with a typed GetValue.</summary>
    Public MustInherit Class QBValue(Of T)
        Inherits QBValue

        Public Function GetValue() As T
            If Raw Is Nothing Then Return Nothing
            Return CType(Raw, T)
        End Function
    End Class

    Public Class IQBStringType
        Inherits QBValue(Of String)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return If(pValue Is Nothing, "", CStr(pValue))
        End Function
    End Class

    ''' <summary>ListID, TxnID, EditSequence and the other identifiers.</summary>
    Public Class IQBIDType
        Inherits IQBStringType
    End Class

    Public Class IQBAmountType
        Inherits QBValue(Of Double)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return Math.Round(ToDouble(pValue), 2)
        End Function

        Friend Overrides Function ToText() As String
            Return CDbl(Raw).ToString("0.00", CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>Quantities, and the percentages and rates that are not money.</summary>
    Public Class IQBQuanType
        Inherits QBValue(Of Double)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return ToDouble(pValue)
        End Function

        Friend Overrides Function ToText() As String
            Return CDbl(Raw).ToString("0.#####", CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class IQBPercentType
        Inherits IQBQuanType
    End Class

    Public Class IQBIntType
        Inherits QBValue(Of Integer)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return CInt(ToDouble(pValue))
        End Function

        Friend Overrides Function ToText() As String
            Return CInt(Raw).ToString(CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class IQBBoolType
        Inherits QBValue(Of Boolean)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return CBool(pValue)
        End Function

        Friend Overrides Function ToText() As String
            Return If(CBool(Raw), "true", "false")
        End Function
    End Class

    Public Class IQBDateType
        Inherits QBValue(Of Date)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return ToDate(pValue).Date
        End Function

        Friend Overrides Function ToText() As String
            Return CDate(Raw).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class IQBDateTimeType
        Inherits QBValue(Of Date)

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return ToDate(pValue)
        End Function

        Friend Overrides Function ToText() As String
            Return CDate(Raw).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>A length of time: SetValue takes hours, minutes, seconds and whether it is negative.</summary>
    Public Class IQBDurationType
        Inherits QBValue(Of String)

        Public Overloads Sub SetValue(ByVal pHours As Object, ByVal pMinutes As Object, ByVal pSeconds As Object, ByVal pNegative As Boolean)
            Raw = If(pNegative, "-", "") & "PT" & CInt(pHours) & "H" & CInt(pMinutes) & "M" & CInt(pSeconds) & "S"
        End Sub

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            Return CStr(pValue)
        End Function
    End Class

    ''' <summary>
    ''' A value out of one of the EN... enumerations. Its text is the member name without its
    ''' lower-case prefix (atAccountsReceivable is kept as AccountsReceivable). A stored text that
    ''' the enumeration has no member for (a transaction type the program never names) keeps its
    ''' text and reads as -1.
    ''' </summary>
    Public Class QBEnumValue(Of T As Structure)
        Inherits QBValue(Of T)

        Public Shadows Function GetValue() As T
            If TypeOf Raw Is String Then Return CType([Enum].ToObject(GetType(T), -1), T)
            Return MyBase.GetValue()
        End Function

        Friend Overrides Function ToRaw(ByVal pValue As Object) As Object
            If TypeOf pValue Is String AndAlso Not EnumText.IsMember(GetType(T), CStr(pValue)) Then Return CStr(pValue)
            Return EnumText.Parse(GetType(T), pValue)
        End Function

        Friend Overrides Function ToText() As String
            If TypeOf Raw Is String Then Return CStr(Raw)
            Return EnumText.TextOf(Raw)
        End Function
    End Class

    Friend Module EnumText
        Friend Function TextOf(ByVal pValue As Object) As String
            Dim name As String = [Enum].GetName(pValue.GetType(), pValue)
            If name Is Nothing Then Return CInt(pValue).ToString(CultureInfo.InvariantCulture)
            Dim i As Integer = 0
            While i < name.Length AndAlso Char.IsLower(name(i))
                i += 1
            End While
            Return If(i < name.Length, name.Substring(i), name)
        End Function

        ''' <summary>True for a number, or for a member's name or text form.</summary>
        Friend Function IsMember(ByVal pType As System.Type, ByVal pText As String) As Boolean
            Dim n As Double
            If Double.TryParse(pText.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, n) Then Return True
            For Each v As Object In [Enum].GetValues(pType)
                If String.Equals([Enum].GetName(pType, v), pText.Trim(), StringComparison.OrdinalIgnoreCase) OrElse
                   String.Equals(TextOf(v), pText.Trim(), StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Takes a member, its number, its full name or its text form.</summary>
        Friend Function Parse(ByVal pType As System.Type, ByVal pValue As Object) As Object
            If pValue IsNot Nothing AndAlso pValue.GetType() Is pType Then Return pValue
            Dim s As String = CStr(pValue).Trim()
            Dim n As Double
            If Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, n) Then Return [Enum].ToObject(pType, CInt(n))
            For Each v As Object In [Enum].GetValues(pType)
                If String.Equals([Enum].GetName(pType, v), s, StringComparison.OrdinalIgnoreCase) OrElse
                   String.Equals(TextOf(v), s, StringComparison.OrdinalIgnoreCase) Then Return v
            Next
            Throw New ArgumentException("""" & s & """ is not a value of " & pType.Name)
        End Function
    End Module

    ''' <summary>Type of every request and ret object: GetAsString gives its name (CustomerRet ...).</summary>
    Public Class IQBENObjectTypeType
        Inherits IQBStringType

        Friend Sub New(ByVal pName As String)
            Raw = pName
        End Sub

        ''' <summary>The object's kind as ENObjectType; 0 for a kind the enumeration does not name.</summary>
        Public Shadows Function GetValue() As ENObjectType
            Dim kind As String = CStr(Raw)
            For Each suffix As String In {"RetList", "Ret", "List"}
                If kind.EndsWith(suffix) Then kind = kind.Substring(0, kind.Length - suffix.Length) : Exit For
            Next
            For Each v As ENObjectType In [Enum].GetValues(GetType(ENObjectType))
                If [Enum].GetName(GetType(ENObjectType), v) = "ot" & kind Then Return v
            Next
            Return CType(0, ENObjectType)
        End Function
    End Class

End Namespace
