' Holds shared late-bound form references, a DAO engine, a printer handle and Win32 window-style
' declarations, plus helpers that query an ADO connection the caller passes in. SK_MissingIntSno
' finds a gap in the numeric serials stored for one date: it reads the minimum and maximum serial,
' halves the range until fewer than five numbers remain, then probes one number at a time.
' SK_StrSnoExist reports whether a text key already occurs in a table. Sk_GetSelectionCreteria
' turns colon-separated text typed into a dialog into an OR-joined Like filter for one field.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks

Partial Module ModFunctions
    ''' <summary>
    ''' One DAO engine instance is created when the module is first used and is shared by every
    ''' caller.
    ''' </summary>
    Public DAODBEngine As New Microsoft.Office.Interop.Access.Dao.DBEngine
    Public ADOStrcnn2 As String = String.Empty
    Public CustomParty As Object
    Public P_MasterStr As String = String.Empty
    Public Form5 As Object
    Public Form4 As Object
    Public Form13 As Object
    Public Form9 As Object
    Public Form10 As Object
    Public Form50 As Object
    Public Form310 As Object
    Public Form52 As Object
    Public Form51 As Object
    Public Form70 As Object
    Public DateFormatDllClass1_definst As New DateFormatDll.Class1
    Public CRUFLPRINTDST_definst As New Object
    ''' <summary>
    ''' Declared but never assigned in this module, so it stays Nothing until other code sets it.
    ''' </summary>
    Public Printer As PowerPacks.Printing.Compatibility.VB6.Printer

    Public Form3 As Object
    Public FrmOperator As Object
    Public intDragColumn As Object
    Public AS_mdlCustomMsgBox As Object
    Public sTime As String = String.Empty
#Region "Default values Export"

    ''' <summary>
    ''' The ANSI user32 entry point, used with the GWL_STYLE index below to overwrite a window's
    ''' style bits, for example to add WS_CHILD.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    ''' <summary>
    ''' The frame-changed flag that SetWindowPos needs before Windows redraws a frame after a style
    ''' change.
    ''' </summary>
    Private Const SWP_FRAMECHANGED As Short = &H20S
    Private Const GWL_STYLE As Short = -16
    Private Const WS_CHILD As Integer = &H40000000
    Private Const WS_CHILDWINDOW As Integer = &H40000000
    Public MenuMas As Integer
    Public asIsPartyLoaded As Boolean
#End Region

    Public Function asCheckPrjType()
    End Function
    Function TransferInPrintDosGeneral4444Half(Optional ByVal X As Object = Nothing)
    End Function
    Function CreditPrintDosGeneral3(Optional ByVal X As Object = Nothing)
    End Function
    Function TransferInPrintDosGeneral3(Optional ByVal X As Object = Nothing)
    End Function
    Sub PurchasePrintDosGeneral3(Optional ByVal Y As Object = Nothing)
    End Sub
    Sub DebitPrintDosGeneral3(Optional ByVal X As Object = Nothing)
    End Sub
    Function DebitPrintDosGeneral4444Half(Optional ByVal X As Object = Nothing)
    End Function
    Function MoneyPrintDosGeneral(Optional ByVal X As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral3Half(Optional ByVal X As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral4()
    End Function
    Function InvoicePrintDosGeneral4Half(Optional ByVal A As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral4HalfNew(Optional ByVal A As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral444(Optional ByVal A As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral203Half(Optional ByVal A As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral302Half(Optional ByVal A As Object = Nothing)
    End Function
    'http://support.microsoft.com/kb/236561
    Function InvoicePrintWindows(Optional ByVal A As Object = Nothing)
    End Function
    Function InvoicePrintDosGeneral3(Optional ByVal X As Object = Nothing)
    End Function
    Function TransferOutPrintDosGeneral(Optional ByVal X As Object = Nothing)
    End Function
    Function TransferOutPrintDosGeneral4Half(Optional ByVal X As Object = Nothing)
    End Function
    Function TransferOutPrintDosGeneral4444Half(Optional ByVal X As Object = Nothing)
    End Function
    Function TransferOutPrintDosGeneral203Half(Optional ByVal X As Object = Nothing)
    End Function
    Function JournalPrintDosGeneral4444Half(Optional ByVal X As Object = Nothing)
    End Function
    Function JournalPrintDosGeneral(Optional ByVal X As Object = Nothing)
    End Function
    Function ChallanPrintDosGeneral3(Optional ByVal X As Object = Nothing)
    End Function
    Function PackPrintDosGeneral4444Half(Optional ByVal X As Object = Nothing)
    End Function
    Function PackPrintDosGeneral44(Optional ByVal X As Object = Nothing)
    End Function
    ''' <summary>
    ''' Returns 0 when the date has no rows, when every serial from min to max exists, or when the
    ''' probes reach the max without finding a gap. P_Date must already be text in dd/MM/yyyy form,
    ''' because the date column is formatted that way and compared as a string.
    ''' </summary>
    Public Function SK_MissingIntSno(ByRef P_Date As Object, ByRef Dfd As String, ByRef Fd As String, ByRef Tbl As String, ByRef P_Cnn As ADODB.Connection) As Integer
        On Error Resume Next

        Dim Rs1 As Object = New ADODB.Recordset
        Dim Lv_RecCount As Object
        Dim Sv_Serial As Object
        Dim Lv_Found As Object
        Dim Sv_Serial1 As Object
        Dim LV_Between1 As Object
        Dim Lv_Between2 As Object
        Dim SNA As Object


        ' Min and max are taken over Val of the field, so text serials compare as numbers.
        Rs1.Open("Select Min(val(" & Fd & ")) as sv,Max(val(" & Fd & ")) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = " & "'" & Replace(P_Date & "", "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
        If Rs1.Fields(0).Value <> "" Then  'modified on 26/04/2014 CHECKING NO REC CONDITION ADDEED
            Sv_Serial = Rs1.Fields(0).Value
            Sv_Serial1 = Rs1.Fields(1).Value
        Else
            Rs1.Close()
            SK_MissingIntSno = Nothing
            Exit Function
        End If
        Rs1.Close()
        ' Number of serials the range would hold with no gaps, e.g. min 1 and max 10 give 10.
        Lv_RecCount = Val(Sv_Serial1) - Val(Sv_Serial) + 1

        Rs1.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = " & "'" & Replace(P_Date & "", "'", "''") & "'" & " And Val(" & Fd & ")" & " Between " & Sv_Serial & " And " & Sv_Serial1 & "", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
        Lv_Found = Rs1.RecordCount
        Rs1.Close()

        ' The found count equals the expected count, so the range has no gap and the function
        ' returns 0.
        If Val(Lv_Found) = Val(Lv_RecCount) Then
            Exit Function
        End If
NewB:

        ' Example with min 1, max 10 and serial 7 missing: 1..6 is full, so the search moves to
        ' 6..10; 6..8 holds 2 of 3 rows, so it narrows to 6..8 and leaves the loop with a count of
        ' 3.
        Do While Not (Lv_RecCount < 5)

            LV_Between1 = Sv_Serial
            ' Fix drops the fraction, so a count of 5 gives an offset of 2.
            Lv_Between2 = Lv_RecCount / 2
            Lv_Between2 = Fix(Val(Lv_Between2))

            Lv_Between2 = Val(Sv_Serial) + Val(Lv_Between2)
            Lv_RecCount = Val(Lv_Between2) - Val(LV_Between1) + 1

            Rs1.Open("Select * From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = " & "'" & Replace(P_Date & "", "'", "''") & "'" & " And Val(" & Fd & ")" & " Between " & LV_Between1 & " And " & Lv_Between2 & "", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            Lv_Found = Rs1.RecordCount
            Rs1.Close()

            ' A full lower block means the gap lies above it, so the lower bound moves to the
            ' block's top. Otherwise the upper bound shrinks to that top.
            If Val(Lv_Found) = Val(Lv_RecCount) Then
                Sv_Serial = Lv_Between2
                Lv_RecCount = Val(Sv_Serial1) - Val(Sv_Serial) + 1
            Else
                Sv_Serial = LV_Between1
                Sv_Serial1 = Lv_Between2
                Lv_RecCount = Val(Sv_Serial1) - Val(Sv_Serial) + 1
            End If
        Loop

Old:

        ' Stops before probing the upper bound itself, so a candidate equal to Sv_Serial1 is never
        ' returned.
        Do Until Val(Sv_Serial) = Val(Sv_Serial1)
            ' Each probe matches only on the serial value, not on the date.
            Rs1.Open("Select * From " & Tbl & " Where Val(" & Fd & ") = " & "'" & Sv_Serial & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
            SNA = Rs1.RecordCount
            If SNA = 0 Then
                SK_MissingIntSno = Sv_Serial
                Rs1.Close()
                Exit Do
            Else
                Rs1.Close()
                Sv_Serial = Sv_Serial + 1
            End If
        Loop

        Exit Function
    End Function
#Region "Codes Commited (09/01/2014)"

    ''' <summary>
    ''' True when at least one row's field equals P_No as text; embedded quotes are doubled before
    ''' the comparison.
    ''' </summary>
    Private Function SK_StrSnoExist(ByRef P_No As Object, ByRef Fd As String, ByRef Tbl As String, ByRef P_Cnn As ADODB.Connection) As Boolean
        On Error Resume Next
        Dim Rs1 As New ADODB.Recordset
        Dim LvCnt As Object
        Rs1.Open("Select *  from " & Tbl & " Where " & Fd & " = " & "'" & Replace(P_No & "", "'", "''") & "'", P_Cnn, ADODB.CursorTypeEnum.adOpenStatic)
        LvCnt = Rs1.RecordCount
        If LvCnt > 0 Then
            SK_StrSnoExist = True
        Else
            SK_StrSnoExist = False
        End If
        Rs1.Close()
    End Function


    ''' <summary>
    ''' Returns an empty string when the dialog text is blank after trimming.
    ''' </summary>
    Public Function Sk_GetSelectionCreteria(ByRef P_Fd As Object, ByRef P_CellText As Object)
        On Error Resume Next
        Dim GSC As Object
        Dim GSC1 As Object
        Dim Str As Object
        Dim Str1 As Object
        Dim X1 As Object
        Dim Y As Object
        ' The dialog opens with the cell's text already filled in, and the user's edited text is
        ' read back after ShowDialog returns.
        Sk_Frmcreteria.Text1.Text = P_CellText
        Sk_Frmcreteria.ShowDialog()
        Str = LTrim(RTrim(Sk_Frmcreteria.Text1.Text))
        Sk_Frmcreteria.Close()
        If LTrim(RTrim(Str)) <> "" Then

            ' Each colon-separated entry becomes its own pair of matches.
            Str1 = Split(Str, ":")
            For X1 = LBound(Str1) To UBound(Str1)
                Y = Replace(Str1(X1) & "", "'", "''")
                ' Example: P_Fd Name and input AB:CD give "Name Like 'AB' Or Name Like 'AB%' or
                ' Name Like 'CD' Or Name Like 'CD%'".
                GSC1 = P_Fd & " Like '" & Y & "' Or " & P_Fd & " Like '" & Y & "%'"
                ' GSC starts as Nothing, which compares equal to an empty string under late
                ' binding, so the first entry is taken without a leading or.
                If GSC = "" Then
                    GSC = GSC1
                Else
                    GSC = GSC & " or " & GSC1
                End If
            Next X1
            Sk_GetSelectionCreteria = GSC
        Else
            Sk_GetSelectionCreteria = ""
        End If

    End Function

#End Region
End Module
