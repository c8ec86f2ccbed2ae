' Stand-in for the accounting package's SDK (QBFC16): the session manager, request sets and
' response sets. The package itself is replaced by the company file that Company.vb keeps; a
' session opens that file, and each request set sent is answered from it and saved back to it.
Imports System.Xml.Linq

Namespace Interop.QBFC16

    Public Class QBSessionManager
        Private mCompany As Company

        ''' <summary>
        ''' OpenConnection2 does nothing in this stub, and its application ID, name and connection
        ''' type are ignored, whereas in the SDK it connects to the accounting application.
        ''' </summary>
        Public Sub OpenConnection2(ByVal pAppID As String, ByVal pAppName As String, ByVal pConnType As ENConnectionType)
        End Sub

        ''' <summary>Opens the company file; "" opens the default company file of the settings.</summary>
        Public Sub BeginSession(ByVal pCompanyFile As String, ByVal pOpenMode As ENOpenMode)
            ' The open mode is ignored in this stub, whereas in the SDK it chooses single-user or
            ' multi-user access to the company file.
            mCompany = Company.Open(If(pCompanyFile = "", Settings.CompanyFile, pCompanyFile))
        End Sub

        Public Sub EndSession()
            mCompany = Nothing
        End Sub

        ''' <summary>
        ''' CloseConnection does nothing in this stub, whereas in the SDK it ends the connection
        ''' that OpenConnection2 made.
        ''' </summary>
        Public Sub CloseConnection()
        End Sub

        Public Function GetCurrentCompanyFileName() As String
            Return OpenCompany.FilePath
        End Function

        Public Function QBXMLVersionsForSession() As String()
            Return Settings.XmlVersions
        End Function

        ''' <summary>
        ''' The country argument is ignored in this stub, whereas in the SDK it chooses the regional
        ''' edition for which the request set is built.
        ''' </summary>
        Public Function CreateMsgSetRequest(ByVal pCountry As String, ByVal pMajor As Short, ByVal pMinor As Short) As IMsgSetRequest
            Return New MsgSetRequest(pMajor & "." & pMinor)
        End Function

        Public Function DoRequests(ByVal pRequestSet As IMsgSetRequest) As IMsgSetResponse
            Return Answer(CType(pRequestSet, MsgSetRequest).ToXml())
        End Function

        Public Function DoRequestsFromXMLString(ByVal pXml As String) As IMsgSetResponse
            Return Answer(XDocument.Parse(pXml))
        End Function

        Private ReadOnly Property OpenCompany As Company
            Get
                If mCompany Is Nothing Then Throw New InvalidOperationException("No session is open: BeginSession has not been called.")
                Return mCompany
            End Get
        End Property

        ''' <summary>Answers every request of the set in order; with stopOnError the first failure ends the set.</summary>
        Private Function Answer(ByVal pDoc As XDocument) As IMsgSetResponse
            Dim c As Company = OpenCompany
            Dim msgs As XElement = pDoc.Root.Element("QBXMLMsgsRq")
            Dim stopOnError As Boolean = CStr(msgs.Attribute("onError")) = "stopOnError"
            Dim result As New IMsgSetResponse
            Dim failed As Boolean = False
            For Each rq As XElement In msgs.Elements()
                Dim body As XElement = rq.Elements().FirstOrDefault()
                Dim name As String = rq.Name.LocalName.Substring(0, rq.Name.LocalName.Length - 2)
                Dim r As IResponse
                If failed Then
                    r = New IResponse(name, Nothing, 0, "", "")
                    r.SetStatus(3231, "Error", "The request has not been processed.")
                Else
                    r = Requests.Process(c, name, If(body, New XElement(name)))
                    If r.StatusSeverity = "Error" AndAlso stopOnError Then failed = True
                End If
                r.RequestID = CStr(rq.Attribute("requestID"))
                result.Responses.Add(r)
            Next
            c.SaveIfChanged()
            Return result
        End Function
    End Class

    ''' <summary>
    ''' The requests a program builds up before sending them together. An interface, as in the
    ''' SDK, so that the program's conversions to it compile as they did there.
    ''' </summary>
    Partial Public Interface IMsgSetRequest
        ReadOnly Property Attributes As IAttributes
        ReadOnly Property RequestList As IRequestList
        Sub ClearRequests()
        Function ToXMLString() As String
    End Interface

    Partial Friend Class MsgSetRequest
        Implements IMsgSetRequest
        Private ReadOnly mVersion As String
        Private ReadOnly mAttributes As New IAttributes
        Private ReadOnly mRequestList As New IRequestList

        Friend Sub New(ByVal pVersion As String)
            mVersion = pVersion
        End Sub

        Public ReadOnly Property Attributes As IAttributes Implements IMsgSetRequest.Attributes
            Get
                Return mAttributes
            End Get
        End Property

        Public ReadOnly Property RequestList As IRequestList Implements IMsgSetRequest.RequestList
            Get
                Return mRequestList
            End Get
        End Property

        Private Function AppendRq(Of T As QBObject)(ByVal pRequest As T) As T
            Dim rq As New IRequest
            rq.Detail = pRequest
            RequestList.Items.Add(rq)
            Return pRequest
        End Function

        Public Sub ClearRequests() Implements IMsgSetRequest.ClearRequests
            RequestList.Items.Clear()
        End Sub

        Public Function ToXMLString() As String Implements IMsgSetRequest.ToXMLString
            Return ToXml().Declaration.ToString() & vbCrLf & ToXml().ToString()
        End Function

        Friend Function ToXml() As XDocument
            Dim msgs As New XElement("QBXMLMsgsRq", New XAttribute("onError", If(Attributes.OnError = ENRqOnError.roeStop, "stopOnError", "continueOnError")))
            For i As Integer = 0 To RequestList.Count - 1
                Dim request As QBObject = CType(RequestList.GetAt(i).Detail, QBObject)
                Dim name As String = request.GetType().Name.Substring(1)
                msgs.Add(New XElement(name & "Rq", New XAttribute("requestID", i), If(ObjectXml.ToXml(request, name), New XElement(name))))
            Next
            Return New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XProcessingInstruction("qbxml", "version=""" & mVersion & """"), New XElement("QBXML", msgs))
        End Function
    End Class

    Public Class IAttributes
        Public Property OnError As ENRqOnError = ENRqOnError.roeContinue
    End Class

    Public Class IRequest
        Inherits QBObject
        ''' <summary>The request object (ICustomerAdd, IInvoiceQuery ...).</summary>
        Public Property Detail As Object
    End Class

    Public Class IRequestList
        Inherits QBList(Of IRequest)
    End Class

    Public Class IMsgSetResponse
        Public ReadOnly Property ResponseList As New IResponseList

        Friend ReadOnly Property Responses As List(Of QBObject)
            Get
                Return ResponseList.Items
            End Get
        End Property

        Public Function ToXMLString() As String
            Dim msgs As New XElement("QBXMLMsgsRs")
            For i As Integer = 0 To ResponseList.Count - 1
                msgs.Add(ResponseList.GetAt(i).ToXml())
            Next
            Return "<?xml version=""1.0"" ?>" & vbCrLf & New XElement("QBXML", msgs).ToString()
        End Function
    End Class

    Public Class IResponseList
        Inherits QBList(Of IResponse)
    End Class

    ''' <summary>The answer to one request: status, and the ret or ret list in Detail.</summary>
    Public Class IResponse
        Inherits QBObject
        Private ReadOnly mName As String
        Private ReadOnly mRets As List(Of XElement)
        Private ReadOnly mDetailType As System.Type
        Private mDetail As Object
        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property StatusSeverity As String = "Info"
        Public ReadOnly Property StatusMessage As String = "Status OK"
        Friend RequestID As String = ""
        Public ReadOnly Property iteratorID As String = ""
        Public ReadOnly Property iteratorRemainingCount As Integer

        Public Sub New()
        End Sub

        ''' <param name="pName">The request's name, CustomerAdd, ItemQuery ...</param>
        ''' <param name="pRets">The ret elements answered, Nothing when the response has no detail.</param>
        ''' <param name="pDetailType">A ret type (one ret) or a ret list type.</param>
        Friend Sub New(ByVal pName As String, ByVal pRets As List(Of XElement), ByVal pDetailType As System.Type, Optional ByVal pIteratorID As String = "", Optional ByVal pRemaining As Integer = 0)
            mName = pName
            mRets = pRets
            mDetailType = pDetailType
            _iteratorID = pIteratorID
            _iteratorRemainingCount = pRemaining
        End Sub

        Friend Sub New(ByVal pName As String, ByVal pRets As List(Of XElement), ByVal pCode As Integer, ByVal pSeverity As String, ByVal pMessage As String)
            Me.New(pName, pRets, Nothing)
            SetStatus(pCode, pSeverity, pMessage)
        End Sub

        Friend Sub SetStatus(ByVal pCode As Integer, ByVal pSeverity As String, ByVal pMessage As String)
            _StatusCode = pCode
            _StatusSeverity = pSeverity
            _StatusMessage = pMessage
        End Sub

        Public Shadows ReadOnly Property Type As IQBENResponseTypeType
            Get
                Return New IQBENResponseTypeType(mName & "Rs")
            End Get
        End Property

        ''' <summary>The ret (add, mod, single query) or ret list (query) of the response; Nothing without one.</summary>
        Public ReadOnly Property Detail As Object
            Get
                If mDetail Is Nothing AndAlso mRets IsNot Nothing AndAlso mDetailType IsNot Nothing AndAlso mRets.Count > 0 Then
                    If GetType(QBList).IsAssignableFrom(mDetailType) Then
                        mDetail = ObjectXml.ListOf(mDetailType, New XElement("Rs", mRets), mRets(0).Name.LocalName)
                    Else
                        mDetail = ObjectXml.FromXml(mDetailType, mRets(0))
                    End If
                End If
                Return mDetail
            End Get
        End Property

        Friend Function ToXml() As XElement
            Dim el As New XElement(mName & "Rs", New XAttribute("requestID", RequestID), New XAttribute("statusCode", StatusCode),
                                   New XAttribute("statusSeverity", StatusSeverity), New XAttribute("statusMessage", StatusMessage))
            If mRets IsNot Nothing Then el.Add(mRets)
            Return el
        End Function
    End Class

    ''' <summary>A response's kind: GetAsString gives CustomerAddRs ..., GetValue the ENResponseType member.</summary>
    Public Class IQBENResponseTypeType
        Inherits IQBStringType

        Friend Sub New(ByVal pName As String)
            Raw = pName
        End Sub

        ''' <summary>The ENResponseType member rt&lt;name&gt;; -1 for a response the enumeration does not name.</summary>
        Public Shadows Function GetValue() As ENResponseType
            For Each v As ENResponseType In [Enum].GetValues(GetType(ENResponseType))
                If [Enum].GetName(GetType(ENResponseType), v) = "rt" & CStr(Raw) Then Return v
            Next
            Return CType(-1, ENResponseType)
        End Function
    End Class

End Namespace
