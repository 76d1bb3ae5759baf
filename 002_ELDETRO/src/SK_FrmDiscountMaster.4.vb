' Handles the input side of a discount entry form. Four numeric boxes here and Text15 accept only
' values between -100 and 100 and rewrite them in a normalised form. Double-clicking the party,
' product and group boxes opens a lookup list when the box is empty or its code does not check
' out. A product whose nodiscount value is positive locks the discount fields. Apply writes the
' parameters after a Yes answer, the multi-discount checkbox gates GroupBox2, and closing the form
' calls getDiscountDataTable.
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports Microsoft.Office.Interop.Access

Partial Friend Class SK_FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the looked-up group value when Text4 is checked through SK_Strvalidate against the
    ''' [Group] table.
    ''' </summary>
    Friend WithEvents Text17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Enabled only while ChkUseMultiDiscount is ticked.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkUseMultiDiscount As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Blank input passes, because IsNumeric fails but the trimmed length is zero. Val("") is 0, so
    ''' the box is rewritten as "0.00".
    ''' </summary>
    Private Sub Text8_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        If IsNumeric(Text8.Text) = False Then
            If Text8.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Setting e.Cancel keeps focus in the box until the value is within -100 to 100.
        If Val(Text8.Text) > 100 Then
            e.Cancel = True
        ElseIf Val(Text8.Text) < -100 Then
            e.Cancel = True
        Else
            ' The format gives at least two and at most four decimals, so 12.5 becomes "12.50" and
            ' 1.23456 becomes "1.2346".
            Text8.Text = Format(Val(Text8.Text), "########0.00##")
        End If
    End Sub

    ''' <summary>
    ''' Same rules as Text8: blank or numeric input only, range -100 to 100, rewritten with two to
    ''' four decimals.
    ''' </summary>
    Private Sub Text9_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
        On Error Resume Next
        If IsNumeric(Text9.Text) = False Then
            If Text9.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If Val(Text9.Text) > 100 Then
            e.Cancel = True
        ElseIf Val(Text9.Text) < -100 Then
            e.Cancel = True
        Else
            Text9.Text = Format(Val(Text9.Text), "########0.00##")
        End If
    End Sub

    ''' <summary>
    ''' Same checks as Text8, but the accepted value is written back as plain Val text, so "05.50"
    ''' becomes "5.5" and blank becomes "0".
    ''' </summary>
    Private Sub Text10_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
        On Error Resume Next
        If IsNumeric(Text10.Text) = False Then
            If Text10.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If Val(Text10.Text) > 100 Then
            e.Cancel = True
        ElseIf Val(Text10.Text) < -100 Then
            e.Cancel = True
        Else
            Text10.Text = Val(Text10.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same range check and plain Val rewrite as Text10.
    ''' </summary>
    Private Sub Text11_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
        On Error Resume Next
        If IsNumeric(Text11.Text) = False Then
            If Text11.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If Val(Text11.Text) > 100 Then
            e.Cancel = True
        ElseIf Val(Text11.Text) < -100 Then
            e.Cancel = True
        Else
            Text11.Text = Val(Text11.Text)
        End If
    End Sub

    Private Sub SK_FrmDiscountMaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next


        ' Runs during closing; On Error Resume Next means an error inside it does not stop the
        ' form from closing.
        getDiscountDataTable()

    End Sub

    Private Sub BtnApply_Click(sender As Object, e As EventArgs) Handles BtnApply.Click
        On Error Resume Next
        Dim msgStr As MsgBoxResult = MsgBox("Apply  ???" + vbCr + "Are you Sure ?", vbQuestion + vbYesNo)
        ' A result of 6 is MsgBoxResult.Yes; any other answer leaves the parameters untouched.
        If msgStr = 6 Then
            DiscountParameterUpdate()
            ' Runs after DiscountParameterUpdate, so the values it loads reflect the update just
            ' made.
            GetParameter2DataTable("", True, 500, False)
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkUseMultiDiscount_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUseMultiDiscount.CheckedChanged
        On Error Resume Next
        ' GroupBox2.Enabled simply mirrors the checkbox state.
        If ChkUseMultiDiscount.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same range check and plain Val rewrite as Text10.
    ''' </summary>
    Private Sub Text15_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text15.Validating
        On Error Resume Next
        If IsNumeric(Text15.Text) = False Then
            If Text15.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        If Val(Text15.Text) > 100 Then
            e.Cancel = True
        ElseIf Val(Text15.Text) < -100 Then
            e.Cancel = True
        Else
            Text15.Text = Val(Text15.Text)
        End If
    End Sub

    Private Sub Text2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.DoubleClick
        On Error Resume Next
        Dim ColTitle As String = String.Empty
        Dim ColWidth As String = String.Empty
        Dim VisFields As String = String.Empty
        Dim query As String = String.Empty
        Dim BlnChk As Boolean
        ' The lookup opens when the box is empty or SK_Strvalidate returns False; otherwise the
        ' event goes to KeyF.
        BlnChk = (Text2.Text.Trim = "") Or Not SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
        If BlnChk = True Then

            ColTitle = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
            ColWidth = "1000,3500,3000,3000,2000,2000,2000"
            VisFields = "1,1,1,1,1,1,1"

            ' Lists only parties whose accounttype is 1, joined to their group name and sorted by
            ' party name.
            query = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno where accounttype=1 Order By party.pname"


            Sk_MultiColSelectionWindow(Text2, query, G_Con, Text3, ColTitle, ColWidth, VisFields, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            ' Runs the check again so the chosen party code is validated into Text1 after
            ' selection.
            Call SK_Strvalidate(Text2, Text1, "Pcode", "Pname", "Party", G_Con, "")
        Else
            KeyF(e)
        End If
    End Sub

    Private Sub Text3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text3.DoubleClick
        On Error Resume Next
        Dim ColTitle As String = String.Empty
        Dim ColWidth As String = String.Empty
        Dim VisFields As String = String.Empty
        Dim query As String = String.Empty
        Dim query1 As String = String.Empty
        Dim BlnChk As Boolean
        Dim rs As Dao.Recordset
        ' Checks Text3 against Product.Pno1 and fills Text16, which the nodiscount query below
        ' reads.
        BlnChk = (Text3.Text.Trim = "") Or Not SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno")
        If BlnChk = True Then
            ColTitle = "NO,PRODUCT NAME,PNO,PACKING,GROUP,COMPANY"
            ColWidth = "1000,3500,2000,1000,2000,3000"
            VisFields = "1,1,1,7,1,1"

            ' Packing is built as two Str values joined by " X ", for example pack values 10 and
            ' 12 give " 10 X  12", since Str keeps a leading space for positive numbers.
            query = "SELECT Product.Pno1 As Pno1,Product.Pname As Product,Product.Pno As Pno,Str(Product.Pack1) + ' X ' + Str(Product.Pack2) As Packing,Product.Groupname As Groupname,Party.Pname As Company From Product" & _
                    " LEFT JOIN Party On Product.Company = Party.Pcode Order By Product.Pname"

            Sk_MultiColSelectionWindow(Text3, query, G_Con, Text4, ColTitle, ColWidth, VisFields, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            Call SK_Strvalidate(Text3, Text16, "Pno1", "Pname", "Product", G_Con, "Pno")
            ' Str also adds a leading space here, so a Text16 value of "42" yields "pno1 =  42",
            ' which SQL accepts.
            query1 = "select product.nodiscount from product where pno1 = " & Str(Val(Text16.Text.Trim))
            rs = Db.OpenRecordset(query1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' A positive nodiscount disables all ten discount boxes; zero or less re-enables them,
            ' so switching products always resets their state.
            If rs.Fields("nodiscount").Value > 0 Then
                Text6.Enabled = False : txtCash2.Enabled = False : Text7.Enabled = False
                Text8.Enabled = False : Text9.Enabled = False : Text10.Enabled = False
                Text11.Enabled = False : Text12.Enabled = False : Text13.Enabled = False
                Text14.Enabled = False
            Else
                Text6.Enabled = True : txtCash2.Enabled = True : Text7.Enabled = True
                Text8.Enabled = True : Text9.Enabled = True : Text10.Enabled = True
                Text11.Enabled = True : Text12.Enabled = True : Text13.Enabled = True
                Text14.Enabled = True
            End If

        Else
            KeyF(e)
        End If
    End Sub

    Private Sub Text4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text4.DoubleClick
        On Error Resume Next
        Dim query As String = String.Empty
        Dim BlnChk As Boolean
        ' The check reads the [Group] table, but the list below takes distinct group names from
        ' Product.
        BlnChk = (Text4.Text.Trim = "") Or Not SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "")
        If BlnChk = True Then
            query = "Select Distinct groupname As B From Product Where Groupname Is Not Null Order By Groupname "

            ' Text5 is passed as the next control, as Text3 and Text4 are passed in the two
            ' lookups above.
            Sk_Selectionwindow(Text4, query, "GROUP LIST", G_Con, Text5, 0)
            Call SK_Strvalidate(Text4, Text17, "gno", "groupname", "[Group]", G_Con, "")
        Else
            KeyF(e)
        End If
    End Sub

    Private Sub txtbxRemark_KeyDown(sender As Object, e As KeyEventArgs) Handles txtbxRemark.KeyDown
        ' Enter or Tab jumps to Command1. SuppressKeyPress stops the key from also being processed
        ' by the remark box.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            Command1.Focus()
            e.SuppressKeyPress = True
        End If
    End Sub


End Class
