Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' The account group heads of a voucher (frmAcGroupHead): the heads from ACCOUNTGROUPHEAD, the
''' amounts of each voucher (type and number) in ACCOUNTGROUPHEADDETAILS.
''' </summary>
Module mdlAcGroupHeadSelection

    ''' <summary>Fills the window with every head at amount 0, for a voucher of this type.</summary>
    Public Sub pmsLoadAcGroupHead(ByVal frm As Object, ByVal vchType As String)
        Dim f As pmsCommonNet4v2.frmAcGroupHead = frm
        f.Tag = vchType
        f.DG.Rows.Clear()
        Using cn As New OleDbConnection(pms.ADOStrcnn)
            Using da As New OleDbDataAdapter("select Sno, Sname from ACCOUNTGROUPHEAD order by Sname", cn)
                Dim dt As New DataTable
                da.Fill(dt)
                For Each r As DataRow In dt.Rows
                    f.DG.Rows.Add(r("Sno"), r("Sname"), "0.00")
                Next
            End Using
        End Using
        f.ShowTotal()
    End Sub

    ''' <summary>Loads the heads with the amounts saved for the voucher.</summary>
    Public Sub pmsReadAcGroupHeadData(ByVal frm As Object, ByVal vchNo As String, ByVal vchType As String)
        pmsLoadAcGroupHead(frm, vchType)
        Dim f As pmsCommonNet4v2.frmAcGroupHead = frm
        Dim dt As New DataTable
        Using cn As New OleDbConnection(pms.ADOStrcnn)
            Using cmd As New OleDbCommand("select Sno, Amount from ACCOUNTGROUPHEADDETAILS where VchType = ? and VchNo = ?", cn)
                cmd.Parameters.AddWithValue("?", vchType)
                cmd.Parameters.AddWithValue("?", Convert.ToString(vchNo).Trim)
                Using da As New OleDbDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
        End Using
        For Each d As DataRow In dt.Rows
            For Each r As DataGridViewRow In f.DG.Rows
                If Convert.ToString(r.Cells(0).Value) = Convert.ToString(d("Sno")) Then r.Cells(2).Value = Format(Val(Convert.ToString(d("Amount"))), "0.00")
            Next
        Next
        f.ShowTotal()
    End Sub

    ''' <summary>Shows the window over the voucher with its amount (and the sales / purchase part of it).</summary>
    Public Sub pmsShowAcGroupHead(ByVal owner As Form, ByVal frm As Object, ByVal gross As Double, ByVal vchType As String, ByVal vchNo As String,
                                  ByVal salesAmount As Double, ByVal purchaseAmount As Double)
        Dim f As pmsCommonNet4v2.frmAcGroupHead = frm
        If f.DG.Rows.Count = 0 Then pmsLoadAcGroupHead(f, vchType)
        f.Tag = vchType
        f.lblGross.Text = "Amount: " & Format(gross, "0.00")
        f.lblSales.Text = "Sales: " & Format(salesAmount, "0.00")
        f.lblPurchase.Text = "Purchase: " & Format(purchaseAmount, "0.00")
        f.ShowTotal()
        f.ShowDialog(owner)
    End Sub

    ''' <summary>
    ''' Saves the voucher's head amounts: ADD writes the non-zero amounts, MODIFY replaces the saved
    ''' ones, DELETE removes them.
    ''' </summary>
    Public Sub pmsAddModDelete_AcHeadGroup(ByVal frm As Object, ByVal vchNo As String, ByVal mode As String)
        Dim f As pmsCommonNet4v2.frmAcGroupHead = frm
        Dim vchType As String = If(Convert.ToString(f.Tag) = "", "MJRL", Convert.ToString(f.Tag))
        vchNo = Convert.ToString(vchNo).Trim
        Using cn As New OleDbConnection(pms.ADOStrcnn)
            cn.Open()
            If mode = "MODIFY" Or mode = "DELETE" Then
                Using cmd As New OleDbCommand("delete from ACCOUNTGROUPHEADDETAILS where VchType = ? and VchNo = ?", cn)
                    cmd.Parameters.AddWithValue("?", vchType)
                    cmd.Parameters.AddWithValue("?", vchNo)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            If mode = "ADD" Or mode = "MODIFY" Then
                For Each r As DataGridViewRow In f.DG.Rows
                    Dim amt As Double = Val(Convert.ToString(r.Cells(2).Value))
                    If amt = 0 Then Continue For
                    Using cmd As New OleDbCommand("insert into ACCOUNTGROUPHEADDETAILS (VchType, VchNo, Sno, Amount) values (?, ?, ?, ?)", cn)
                        cmd.Parameters.AddWithValue("?", vchType)
                        cmd.Parameters.AddWithValue("?", vchNo)
                        cmd.Parameters.AddWithValue("?", Convert.ToString(r.Cells(0).Value))
                        cmd.Parameters.AddWithValue("?", amt)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End If
        End Using
    End Sub

End Module
