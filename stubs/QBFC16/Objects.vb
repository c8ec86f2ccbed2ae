' Stand-in for the accounting package's SDK (QBFC16): the common base of request and ret objects,
' their lists, and the mapping between those objects and the XML kept in the company file.
' A request object creates all of its parts up front; the program fills what it needs. A ret
' object is built from stored XML, and a part the XML lacks is Nothing, as the program expects.
Imports System.Reflection
Imports System.Xml.Linq

Namespace Interop.QBFC16

    ''' <summary>Base of every request, ret and part object. Its parts are its settable properties.</summary>
    Public MustInherit Class QBObject
        ''' <summary>The object's name: CustomerRet, InvoiceAdd, ORItemRet ...</summary>
        Public ReadOnly Property Type As IQBENObjectTypeType
            Get
                Return New IQBENObjectTypeType(Me.GetType().Name.Substring(1))
            End Get
        End Property
    End Class

    ''' <summary>A list of request or ret objects (lines, applied transactions, query results ...).</summary>
    Public MustInherit Class QBList
        Inherits QBObject
        Friend ReadOnly Items As New List(Of QBObject)
        Friend MustOverride ReadOnly Property ItemType As System.Type

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class QBList(Of T As {QBObject, New})
        Inherits QBList

        Friend Overrides ReadOnly Property ItemType As System.Type
            Get
                Return GetType(T)
            End Get
        End Property

        Public Function GetAt(ByVal pIndex As Integer) As T
            Return CType(Items(pIndex), T)
        End Function

        Public Function Append() As T
            Dim item As New T
            Items.Add(item)
            Return item
        End Function
    End Class

    ''' <summary>A list of plain values: names, ids, enumeration members.</summary>
    Public MustInherit Class QBValueList
        Inherits QBObject
        Friend ReadOnly Items As New List(Of Object)
        Friend MustOverride Function ToItem(ByVal pValue As Object) As Object

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub AddAsString(ByVal pValue As String)
            Items.Add(ToItem(pValue))
        End Sub

        Public Function GetAtAsString(ByVal pIndex As Integer) As String
            Dim v As Object = Items(pIndex)
            Return If(TypeOf v Is [Enum], EnumText.TextOf(v), CStr(v))
        End Function
    End Class

    Public Class QBValueList(Of T)
        Inherits QBValueList

        Friend Overrides Function ToItem(ByVal pValue As Object) As Object
            If GetType(T).IsEnum Then Return EnumText.Parse(GetType(T), pValue)
            Return CType(pValue, T)
        End Function

        Public Sub Add(ByVal pValue As T)
            Items.Add(pValue)
        End Sub

        Public Function GetAt(ByVal pIndex As Integer) As T
            Return CType(Items(pIndex), T)
        End Function
    End Class

    Public Class IBSTRList
        Inherits QBValueList(Of String)
    End Class

    ''' <summary>
    ''' A part whose List holds every element of one name (a ret's AppliedToTxnRet.List holds all
    ''' of its applied transactions).
    ''' </summary>
    Public Class QBListView(Of TList As {QBList, New})
        Inherits QBObject
        Public Property List As TList
    End Class

    ''' <summary>Turns request objects into XML and XML into ret objects, part by part.</summary>
    Friend Module ObjectXml

        Private ReadOnly PartCache As New Dictionary(Of System.Type, PropertyInfo())

        ''' <summary>The parts of an object: its settable public properties, in the order declared.</summary>
        Friend Function PartsOf(ByVal pType As System.Type) As PropertyInfo()
            SyncLock PartCache
                Dim p As PropertyInfo() = Nothing
                If Not PartCache.TryGetValue(pType, p) Then
                    p = pType.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(x) x.CanWrite AndAlso x.GetIndexParameters().Length = 0).ToArray()
                    PartCache(pType) = p
                End If
                Return p
            End SyncLock
        End Function

        ''' <summary>An OR... object holds one of several choices; its XML is the chosen part alone.</summary>
        Friend Function IsChoice(ByVal pType As System.Type) As Boolean
            Dim n As String = pType.Name
            Return n.StartsWith("IOR") AndAlso n.Length > 3 AndAlso Char.IsUpper(n(3)) AndAlso GetType(QBObject).IsAssignableFrom(pType) AndAlso Not GetType(QBList).IsAssignableFrom(pType)
        End Function

        ''' <summary>Element name of one item of a list field: ExpenseLineAddList holds ExpenseLineAdd.</summary>
        Friend Function ItemName(ByVal pListField As String) As String
            Return If(pListField.EndsWith("List"), pListField.Substring(0, pListField.Length - 4), pListField)
        End Function

        ''' <summary>The request as XML; Nothing when nothing in it is set.</summary>
        Friend Function ToXml(ByVal pObject As QBObject, ByVal pName As String) As XElement
            Dim el As New XElement(pName)
            AddContent(pObject, el)
            Return If(el.HasElements OrElse el.Value <> "", el, Nothing)
        End Function

        Friend Sub AddContent(ByVal pObject As QBObject, ByVal pEl As XElement)
            For Each f As PropertyInfo In PartsOf(pObject.GetType())
                Dim v As Object = f.GetValue(pObject)
                If v Is Nothing Then Continue For
                If TypeOf v Is QBValue Then
                    Dim qv As QBValue = CType(v, QBValue)
                    If qv.IsSet() Then pEl.Add(New XElement(f.Name, qv.ToText()))
                ElseIf TypeOf v Is QBValueList Then
                    Dim vl As QBValueList = CType(v, QBValueList)
                    For i As Integer = 0 To vl.Count - 1
                        pEl.Add(New XElement(ItemName(f.Name), vl.GetAtAsString(i)))
                    Next
                ElseIf TypeOf v Is QBList Then
                    For Each item As QBObject In CType(v, QBList).Items
                        If IsChoice(item.GetType()) Then
                            AddContent(item, pEl)
                        Else
                            Dim x As XElement = ToXml(item, ItemName(f.Name))
                            If x IsNot Nothing Then pEl.Add(x)
                        End If
                    Next
                ElseIf TypeOf v Is QBObject AndAlso Not f.PropertyType.Name.StartsWith("QBListView") Then
                    If IsChoice(f.PropertyType) Then
                        AddContent(CType(v, QBObject), pEl)
                    Else
                        Dim x As XElement = ToXml(CType(v, QBObject), f.Name)
                        If x IsNot Nothing Then pEl.Add(x)
                    End If
                End If
            Next
        End Sub

        ''' <summary>A ret object of the given type filled from the element.</summary>
        Friend Function FromXml(ByVal pType As System.Type, ByVal pEl As XElement) As QBObject
            Dim o As QBObject = CType(Activator.CreateInstance(pType), QBObject)
            Fill(o, pEl)
            Return o
        End Function

        Friend Sub Fill(ByVal pObject As QBObject, ByVal pEl As XElement)
            For Each f As PropertyInfo In PartsOf(pObject.GetType())
                f.SetValue(pObject, Part(f.PropertyType, f.Name, pEl))
            Next
        End Sub

        ''' <summary>The part named pName of the element, or Nothing when the element lacks it.</summary>
        Private Function Part(ByVal pType As System.Type, ByVal pName As String, ByVal pEl As XElement) As Object
            If GetType(QBValue).IsAssignableFrom(pType) Then
                Dim c As XElement = pEl.Element(pName)
                If c Is Nothing Then Return Nothing
                Dim v As QBValue = CType(Activator.CreateInstance(pType), QBValue)
                v.SetAsString(c.Value)
                Return v
            End If
            If GetType(QBValueList).IsAssignableFrom(pType) Then
                Dim items As List(Of XElement) = pEl.Elements(ItemName(pName)).ToList()
                If items.Count = 0 Then Return Nothing
                Dim vl As QBValueList = CType(Activator.CreateInstance(pType), QBValueList)
                For Each c As XElement In items
                    vl.AddAsString(c.Value)
                Next
                Return vl
            End If
            If GetType(QBList).IsAssignableFrom(pType) Then
                Dim l As QBList = ListOf(pType, pEl, ItemName(pName))
                Return If(l.Count = 0, Nothing, l)
            End If
            If pType.Name.StartsWith("QBListView") Then
                Dim lv As QBObject = CType(Activator.CreateInstance(pType), QBObject)
                Dim lf As PropertyInfo = pType.GetProperty("List")
                Dim l As QBList = ListOf(lf.PropertyType, pEl, pName)
                If l.Count = 0 Then Return Nothing
                lf.SetValue(lv, l)
                Return lv
            End If
            If IsChoice(pType) Then
                If Not HasChoice(pType, pEl) Then Return Nothing
                Return FromXml(pType, pEl)
            End If
            Dim e As XElement = pEl.Element(pName)
            If e Is Nothing Then Return Nothing
            Return FromXml(pType, e)
        End Function

        ''' <summary>The list of the given type with one item for each matching child element.</summary>
        Friend Function ListOf(ByVal pListType As System.Type, ByVal pEl As XElement, ByVal pItemName As String) As QBList
            Dim l As QBList = CType(Activator.CreateInstance(pListType), QBList)
            If IsChoice(l.ItemType) Then
                For Each c As XElement In pEl.Elements()
                    If ChoiceOf(l.ItemType, c.Name.LocalName) Then
                        Dim holder As New XElement(pEl.Name, c)
                        l.Items.Add(FromXml(l.ItemType, holder))
                    End If
                Next
            Else
                For Each c As XElement In pEl.Elements(pItemName)
                    l.Items.Add(FromXml(l.ItemType, c))
                Next
            End If
            Return l
        End Function

        ''' <summary>True when an element of this name is one of the choices of the OR type.</summary>
        Friend Function ChoiceOf(ByVal pType As System.Type, ByVal pName As String) As Boolean
            For Each f As PropertyInfo In PartsOf(pType)
                If f.Name = pName Then Return True
                If (GetType(QBList).IsAssignableFrom(f.PropertyType) OrElse GetType(QBValueList).IsAssignableFrom(f.PropertyType)) AndAlso ItemName(f.Name) = pName Then Return True
                If IsChoice(f.PropertyType) AndAlso ChoiceOf(f.PropertyType, pName) Then Return True
            Next
            Return False
        End Function

        Private Function HasChoice(ByVal pType As System.Type, ByVal pEl As XElement) As Boolean
            For Each c As XElement In pEl.Elements()
                If ChoiceOf(pType, c.Name.LocalName) Then Return True
            Next
            Return False
        End Function
    End Module

End Namespace
