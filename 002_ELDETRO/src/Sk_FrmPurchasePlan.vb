' Declares fields of a designer-generated Windows form class; Option Strict Off permits implicit
' narrowing conversions and late binding throughout.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region
    Public curIndPlan As String
    ''' <summary>
    ''' Dim in a class body declares a private field.
    ''' </summary>
    Dim AllowResize As Boolean
End Class
