' Declares part of a Windows Forms form's state: private strings and an error logger, plus a
' public text box and data table created with the form, then initialized by the constructor.
Imports PmsConversionNet4v2.ClosingXMLCls
Imports System.Data.OleDb
Imports System.Data
Imports AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
Imports MSHierarchicalFlexGridLib.MSHFlexGrid
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form

    Dim Capt As String = String.Empty
    Dim MasCtrlName As String = String.Empty
    Dim P_Cl As String = String.Empty
    Dim objErr As New clsPmsErrorLog()
    Public lblSno As System.Windows.Forms.TextBox = New TextBox
    Public dtMUnitPUR As DataTable = New DataTable
    Dim dmMode2NetRtPromptSnapshot As String = String.Empty

    ''' <summary>
    ''' Calls the designer setup so the form's controls exist before any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
