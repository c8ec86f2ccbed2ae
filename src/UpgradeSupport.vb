' Holds one shared Excel Global object and two module-level string arrays.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Module UpgradeSupport
    Friend ExcelGlobal_definst As Excel.Global = New Excel.GlobalClass
End Module
Module ErrorLogHandling
    ''' <summary>
    ''' Declared without bounds, both arrays stay Nothing until some code ReDims them.
    ''' </summary>
    Public ErrMsgActionMsgAR() As String
    Public ErrMsgActionActionAR() As String
End Module
