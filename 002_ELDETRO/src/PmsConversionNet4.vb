Option Strict Off
Option Explicit On

Imports DAO = Microsoft.Office.Interop.Access.Dao

' The maker's master/manufacturing screen library PmsConversionNet4, class Main, as the program uses it:
' the callers hand it the full-screen flag, the company connection and its connection string, the
' manufacturing file's connection string and the Mytable328 recordset, then ask it to open a screen.
' The settings are kept for the whole library (Shared), because callers such as Form3.8 set them on one
' Main and then open a library form that never sees that object.
' The master screens Main opens are in PmsConversionNet4.2.vb.
Namespace Global.PmsConversionNet4

    Public Class Main

        Private Shared _fullScreen As Boolean
        Private Shared _conMfg As String = ""
        Private Shared _adoStrcnn As String = ""
        Private Shared _con As ADODB.Connection
        Private Shared _table328 As DAO.Recordset

        ''' <summary>The program's full-screen setting (pms.PMSFullScreen).</summary>
        Public Property PMSFullScreenVal As Boolean
            Get
                Return _fullScreen
            End Get
            Set(ByVal value As Boolean)
                _fullScreen = value
            End Set
        End Property

        ''' <summary>The manufacturing file's connection string (PmsConMfg).</summary>
        Public Property Set_PmsConMfg As String
            Get
                Return _conMfg
            End Get
            Set(ByVal value As String)
                _conMfg = value
            End Set
        End Property

        ''' <summary>The company file's connection string (pms.ADOStrcnn).</summary>
        Public Property Set_ADOStrcnn As String
            Get
                Return _adoStrcnn
            End Get
            Set(ByVal value As String)
                _adoStrcnn = value
            End Set
        End Property

        ''' <summary>The company connection (pms.G_Con).</summary>
        Public Property G_conJK As ADODB.Connection
            Get
                Return _con
            End Get
            Set(ByVal value As ADODB.Connection)
                _con = value
            End Set
        End Property

        ''' <summary>The program's Mytable328 recordset.</summary>
        Public Property Mytable328JK As DAO.Recordset
            Get
                Return _table328
            End Get
            Set(ByVal value As DAO.Recordset)
                _table328 = value
            End Set
        End Property

        ''' <summary>
        ''' Opens the BMR steps master (SK_FrmStepmaster) over the calling window, as that window opens its
        ''' other manufacturing masters. The form reads the manufacturing file through PmsConMfg.
        ''' </summary>
        Public Sub pmsShowFrmStepmaster(ByVal con As ADODB.Connection, ByVal owner As Form)
            Dim frm As New Global.ELDETRO.SK_FrmStepmaster
            frm.Show(owner)
        End Sub

    End Class

End Namespace
