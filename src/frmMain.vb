' Declares the program's main Windows Forms window as a partial class. The designer region holds
' single controls; the rest holds form-level working fields, constants and public lists that group
' related controls. Option Strict Off allows late binding on the Object-typed fields and implicit
' narrowing conversions, while Option Explicit On still requires every variable to be declared. No
' field is given an initial value here, so each starts at its type's default until something
' assigns it.
Option Strict Off
Option Explicit On


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These two are declared without WithEvents, so no method can bind to their events through a
    ''' Handles clause; a handler for them would have to be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CDOpen As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses;
    ''' assigning a different control to one of these fields moves those handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents lblInvFromSOAuto As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents grpDiscounts As System.Windows.Forms.GroupBox
    Friend WithEvents chkInvoiceFromSOIfBlank As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseReportForBillQuery4Payments As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents cboBillPaymentOverPaymentErrCode As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBillPaymentLogOverPayment As System.Windows.Forms.CheckBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents cboBillPaymentUnderPaymentErrCode As System.Windows.Forms.ComboBox
    Friend WithEvents chkBillPaymentDoMatchExact As System.Windows.Forms.CheckBox
#End Region 
    ''' <summary>
    ''' Form-level fields last as long as the form instance, so a value stored here carries over
    ''' from one call to the next instead of resetting per call; Booleans start False and numeric
    ''' fields start at zero.
    ''' </summary>
    Private DoPurchTrans_AccOnBol As Boolean
    Private DochkFolderMonitoringActive_CheckStateChanged_Save_asked As Boolean
    Private SetDynamicStuff_LastFileTransType As String
    Private SetDynamicStuff_LastFileTrns As String
    Private SetDynamicStuff_FileTrnsFldNo As Short
    Private DoPurchaseTrans_MyVendor As String
    Private MakeCustNm_LastName As String
    Private MakeCustNm_LastJob As String
    Private MakeCustNm_LastCustIndex As Integer
    Private chks_CheckStateChanged_chks_bInHere As Boolean
    Private DoWriteLog_SkipIt As Boolean
    Private CmdTestItLoaded As Boolean
    Private cmdSpecialConvertItLoaded As Boolean
    Private DoInventoryStuff_StopItBol As Boolean
    Private DoInventoryStuff_MyStopper As Boolean
    Private ProcessInput_TestSwt As Boolean
    ''' <summary>
    ''' Integer counters start at zero and range up to Integer.MaxValue.
    ''' </summary>
    Private MainDropDragCnt As Integer
    Private DoStylesDragCnt As Integer
    Private MainDropDragInHere As Boolean
    ''' <summary>
    ''' Typed as Object, so with Option Strict Off every member access on these is late-bound: a
    ''' misspelled member or wrong argument type shows up as a runtime exception, not a compile
    ''' error.
    ''' </summary>
    Private ThisTransLineObj As Object
    Private ThisTransAddObj As Object
    Private MyDataSubTotalPrev As String
    Public LastSize As System.Drawing.Size
    ''' <summary>
    ''' These lists are only declared, so each one is Nothing until a new List is assigned; calling
    ''' Add or indexing before that throws NullReferenceException.
    ''' </summary>
    Public fraBase As List(Of System.Windows.Forms.GroupBox)
    Public Chks As List(Of System.Windows.Forms.CheckBox)
    Public chkBPAutoLUAlpha As List(Of System.Windows.Forms.CheckBox)
    Public chkHorizontalItems As List(Of System.Windows.Forms.CheckBox)
    Public cboTrnsTypeListOf As List(Of System.Windows.Forms.ComboBox)
    Public cboItemExtraType As List(Of System.Windows.Forms.ComboBox)
    Public cboColItemExtra As List(Of System.Windows.Forms.ComboBox)
    Public txtItemExtra As List(Of System.Windows.Forms.TextBox)
    Public chkExtraIaAccnt As List(Of System.Windows.Forms.CheckBox)
    Public cboVendors As List(Of System.Windows.Forms.ComboBox)
    Private Const ShowAllCon As String = "Show All"
    Private Const HideCon As String = "Hide Not Used"
    ''' <summary>
    ''' The four constants take the distinct values 0 to 3 but not in the order they are declared,
    ''' so code using them must refer to them by name rather than assume a sequence.
    ''' </summary>
    Private Const txtExtraSpaceLinesB4En As Short = 0
    Private Const txtExtraSpaceLinesAftEn As Short = 1
    Private Const txtExtraSpaceLinesB4STEn As Short = 3
    Private Const txtExtraSpaceLinesAftSTEn As Short = 2
    Private HdrDone As Boolean
    ''' <summary>
    ''' A dynamic array declared without bounds is Nothing until ReDim or an assignment sizes it, so
    ''' reading an element first throws; a Short such as DebugAmtNdx can hold at most 32767.
    ''' </summary>
    Private DebugAmtAR() As Double
    Private DebugAmtNdx As Short
    Private DebugAmtTotal As Double
    Private TransSettingsOrigFrameCaption As String
    Private OriginalchkOnlineEdition As Boolean
    Private bEOF As Boolean
    Private bHdrDoneButNeedsCust As Boolean
    Private bFirst As Boolean
    Private bIsItemGroup As Boolean
    Private TransDoneThisFile As Boolean
    ''' <summary>
    ''' String fields start as Nothing, so calling an instance method such as Trim on one before it
    ''' is assigned throws NullReferenceException.
    ''' </summary>
    Private ServiceDate As String
    Private SheetNo As Object
    Private bRows As Short
    Private sComments As String
    Private sPO As String
    Private sCity As String
    Private sTrnsNo As String
    Private sServiceDate As String
    Private sName As String
    Private sJob As String
    Private sState As String
    Private sTrip As String
    Private sJobNo As String
    Private ItmCol As Short
    Private ThisMsg As Object
    Private ThisListID As Object
    Private mRow As Short
    ''' <summary>
    ''' Date fields start at the minimum Date value, not at the current date, until they are
    ''' assigned.
    ''' </summary>
    Private Dte As Date
    Private lPrevReading As Integer
    Private PrevString As String
    Private PrevDate As String
    Private UseReadingDate As String
    Private HdrRow As String
    Private Code As String
    Private iCode As Short
    Private iNextCmdBut As Short
    ''' <summary>
    ''' Like DebugAmtAR, this array is Nothing until it is assigned or sized.
    ''' </summary>
    Private TheFldsAR() As String
    Private sTrnsDate As String
    Private sRefNo As String
    Private TheRefNoRaw As String
    Private TrnsDate As Date
    Private NxtTrnsDate As Date
    Private TrnsDateRaw As String
    Private NxtTrnsDateRaw As String
    Private PORef As String
    Private sAcctNo As String
    Private NxtCustomerAcctNO As String
    Private NxtCustomer As String
    Private NxtCustomerJob As String
    Private NxtRefNo As String
    Private NxtRefNoRaw As String
    Private ThisBreakData As String
    Private NxtBreakData As String
    Private QBTag As String
    Private ClassPurchase As String
    Private TemplatePurchase As String
    Private ClassSalesLine As String
    Private ClassSales As String
    Private TemplateSales As String
    Private ClassPurchaseLine As String
    Private ShipDateStr As String
    Private ShipDate As Date
    ''' <summary>
    ''' Nothing in these declarations ties the lists together: each is filled on its own, so code
    ''' that walks several of them with one shared index must make sure they hold the same number of
    ''' controls.
    ''' </summary>
    Public cboDynaTemplate As List(Of System.Windows.Forms.ComboBox)
    Public cboDynaTrnsClass As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecIf As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecTrnsType As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecAccnt1 As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecAccnt2 As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecAction As List(Of System.Windows.Forms.ComboBox)
    Public cboSpecCol As List(Of System.Windows.Forms.ComboBox)
    Public cboTrnsType As List(Of System.Windows.Forms.ComboBox)
    Public cboTrnsTypeCol As List(Of System.Windows.Forms.ComboBox)
    Public cboTrnsTypeIF As List(Of System.Windows.Forms.ComboBox)
    Public cboTerms As List(Of System.Windows.Forms.ComboBox)
    Public cboAccnt As List(Of System.Windows.Forms.ComboBox)
    Public cboCustomer As List(Of System.Windows.Forms.ComboBox)
    Public chkSpecActive As List(Of System.Windows.Forms.CheckBox)
    Public chkSpecAny As List(Of System.Windows.Forms.CheckBox)
    Public chkDupOrdIgnoreIfSame As List(Of System.Windows.Forms.CheckBox)
    Public chkPaymentARAccnt As List(Of System.Windows.Forms.CheckBox)
    Public lblTrnsType As List(Of System.Windows.Forms.Label)
    Public lbl As List(Of System.Windows.Forms.Label)
    Public fraTrans As List(Of System.Windows.Forms.GroupBox)
    Public fraMappnig As List(Of System.Windows.Forms.GroupBox)
    Public lblCboCols As List(Of System.Windows.Forms.Label)
    Public txtTrnsType As List(Of System.Windows.Forms.TextBox)
    Public txtExtraSpaceLines As List(Of System.Windows.Forms.TextBox)
    Public txtSpec As List(Of System.Windows.Forms.TextBox)
    Public cmdMapping As List(Of System.Windows.Forms.Button)
    ''' <summary>
    ''' Radio buttons placed in the same container clear each other automatically when one is
    ''' checked, so at most one in each container is checked at a time.
    ''' </summary>
    Public optCCExpiredErr As List(Of System.Windows.Forms.RadioButton)
    Public chkSpecPerRowCombine As List(Of System.Windows.Forms.CheckBox)
    Public chkSpecPerRow As List(Of System.Windows.Forms.CheckBox)
    Public chkSpecMatchCase As List(Of System.Windows.Forms.CheckBox)
    Public chkTrnsTypeActive As List(Of System.Windows.Forms.CheckBox)
    Public chkTrnsTypeAny As List(Of System.Windows.Forms.CheckBox)
    Public chkTrnsTypeMatchCase As List(Of System.Windows.Forms.CheckBox)
    Public cboCol As List(Of System.Windows.Forms.ComboBox)
    Public txtNextNo As List(Of System.Windows.Forms.TextBox)
End Class
