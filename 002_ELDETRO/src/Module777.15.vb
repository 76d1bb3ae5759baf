' Computes multi-level discounts for a quotation on a base of 100, so each level comes out as a
' percentage of the amount, and lays out the discount boxes on the quotation form. The calculation
' looks up the named sale plan's disc1 to disc4 settings, which choose what each later level is
' applied to. It writes the four amounts into form text boxes 8 to 11 and returns their rounded
' total. The layout routine shows text boxes 0 to 7 and sizes the frame according to
' multiDiscountquot.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop.Access

Partial Module Module777
    Public Function pmsCalculateMultiDiscountQuotation(ByVal frmqout As Object, ByRef sPlan As String, ByVal Dis1 As Double, ByVal dis2 As Double, ByVal dis3 As Double, ByVal dis4 As Double) As Double
        ' With On Error Resume Next, a failing statement is skipped and execution continues at the
        ' next line.
        On Error Resume Next
        Dim onePercent As Double
        Dim t4 As Double
        Dim t3 As Double
        Dim t2 As Double
        Dim t1 As Double
        Dim totalD As Double
        Dim initialOnePercent As Double
        Dim TotamtAfterTax As Double
        Dim amtBeforeDisc As Double

        Dim disc1, disc2, disc3 As Object
        Dim disc4 As Integer
        Dim rsMultiDisc As Dao.Recordset
        Dim RecordCount As Integer
        ' Apostrophes in the plan name are doubled so that names containing quotes still match in
        ' the SQL literal.
        rsMultiDisc = pms.Db.OpenRecordset("select disc1,disc2,disc3,disc4 from saleplan where [name] = '" & Replace(sPlan, "'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
        RecordCount = rsMultiDisc.RecordCount
        ' With no matching plan, every level cascades on what remains after the earlier levels.
        ' For example, Dis1=10 and dis2=10 give t1=10 and t2=0.1*(100-10)=9, for a total of 19.
        If RecordCount = 0 Then
            TotamtAfterTax = 100
            amtBeforeDisc = 100
            If Dis1 > 0 Then
                t1 = (Dis1 / 100) * amtBeforeDisc
            End If
            If dis2 > 0 Then
                t2 = (dis2 / 100) * (amtBeforeDisc - t1)
            End If
            If dis3 > 0 Then
                t3 = (dis3 / 100) * (amtBeforeDisc - (t1 + t2))
            End If
            If dis4 > 0 Then
                t4 = (dis4 / 100) * (amtBeforeDisc - (t1 + t2 + t3))
            End If
            frmqout.txtDiscCommon(8).Text = t1
            frmqout.txtDiscCommon(9).Text = t2
            frmqout.txtDiscCommon(10).Text = t3
            frmqout.txtDiscCommon(11).Text = t4
            totalD = t1 + t2 + t3 + t4
        Else
            If RecordCount > 0 Then
                rsMultiDisc.MoveFirst()
                disc1 = rsMultiDisc.Fields("disc1").Value
                disc2 = rsMultiDisc.Fields("disc2").Value
                disc3 = rsMultiDisc.Fields("disc3").Value
                disc4 = rsMultiDisc.Fields("disc4").Value
            End If

            ' If the plan exists but none of its settings is positive, nothing is computed, the
            ' text boxes are left unchanged, and 0 is returned.
            If disc1 > 0 Or disc2 > 0 Or disc3 > 0 Or disc4 > 0 Then
                TotamtAfterTax = 100
                amtBeforeDisc = 100

                If Dis1 > 0 Then
                    t1 = (Dis1 / 100) * amtBeforeDisc
                End If
                If dis2 > 0 Then

                    ' Mode 1 applies level 2 to the full base, so the same 10 and 10 give t2=10
                    ' and a total of 20.
                    If disc2 = 1 Then
                        t2 = (dis2 / 100) * (amtBeforeDisc)
                    Else
                        t2 = (dis2 / 100) * (amtBeforeDisc - t1)
                    End If
                End If

                If dis3 > 0 Then
                    ' For level 3, mode 1 uses the full base, mode 2 uses what remains after
                    ' levels 1 and 2, and any other value uses what remains after level 1 only.
                    If disc3 = 1 Then
                        t3 = (dis3 / 100) * (amtBeforeDisc)
                    ElseIf disc3 = 2 Then
                        t3 = (dis3 / 100) * (amtBeforeDisc - (t1 + t2))
                    Else
                        t3 = (dis3 / 100) * (amtBeforeDisc - t1)
                    End If
                End If

                If dis4 > 0 Then
                    ' For level 4, modes 1 to 4 use the full base, what remains after levels 1 to
                    ' 3, what remains after level 1, or what remains after level 2 alone. Any
                    ' other value leaves t4 at 0.
                    If disc4 = 1 Then
                        t4 = (dis4 / 100) * (amtBeforeDisc)
                    ElseIf disc4 = 2 Then
                        t4 = (dis4 / 100) * (amtBeforeDisc - (t1 + t2 + t3))
                    ElseIf disc4 = 3 Then
                        t4 = (dis4 / 100) * (amtBeforeDisc - t1)
                    ElseIf disc4 = 4 Then
                        t4 = (dis4 / 100) * (amtBeforeDisc - t2)
                    End If
                End If

                frmqout.txtDiscCommon(8).Text = t1
                frmqout.txtDiscCommon(9).Text = t2
                frmqout.txtDiscCommon(10).Text = t3
                frmqout.txtDiscCommon(11).Text = t4
                totalD = t1 + t2 + t3 + t4
            End If
        End If

        ' Formatting keeps two to five decimals, and Val turns the text back into a number, so
        ' 19.123456 becomes 19.12346.
        pmsCalculateMultiDiscountQuotation = Val(Format(totalD, "########0.00###"))
    End Function

    Public Sub pmsUseLevelOfMultiDiscount_quotation(ByVal frmquot As Object)
        On Error Resume Next
        Dim DisCount As Integer
        Dim I As Integer
        DisCount = multiDiscountquot
        I = 0
        ' Width 215 is the default and stays in place for level 4 and for any unlisted count.
        frmquot._Frame1_3.Width = 215
        ' Boxes 0 to 7 are all hidden first, so each branch below only has to show the boxes it
        ' needs.
        Do While I <= 7
            frmquot.txtDiscCommon(I).Visible = False
            I = I + 1
        Loop

        If DisCount = 0 Then
            frmquot._Frame1_3.Visible = False

        ElseIf DisCount = -1 Or DisCount = 2 Then
            frmquot._Frame1_3.Width = 122
            frmquot.txtDiscCommon(0).Visible = True
            frmquot.txtDiscCommon(1).Visible = True
            frmquot.txtDiscCommon(4).Visible = True
            frmquot.txtDiscCommon(5).Visible = True

        ElseIf DisCount = 3 Then
            frmquot._Frame1_3.Width = 169
            frmquot.txtDiscCommon(0).Visible = True
            frmquot.txtDiscCommon(1).Visible = True
            frmquot.txtDiscCommon(2).Visible = True
            frmquot.txtDiscCommon(4).Visible = True
            frmquot.txtDiscCommon(5).Visible = True
            frmquot.txtDiscCommon(6).Visible = True

        ElseIf DisCount = 4 Then
            I = 0
            Do While I <= 7
                frmquot.txtDiscCommon(I).Visible = True
                I = I + 1
            Loop
        End If
        I = 0
        DisCount = 0

    End Sub

End Module
