' Moves the selected row of a form's return grid back into its entry fields so it can be edited,
' and backs that row's amounts out of the form's running totals. The product position is parsed
' from grid column 1 and used to seek mytable8 for name, packing and unit. The row's tax details
' are removed and, for multi-unit use, its unit list is added up again. The row is then blanked
' apart from columns 18 and 19, and in modify mode it is flagged for deletion.
Imports PmsGuidSourceNet4v2
Imports System.Reflection
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports ICSharpCode.SharpZipLib
Imports PmsSmEssNet4v2
Imports pmsMarqueeNet4v2.objClsManageText
Imports PmsGstValidationDll

Partial Module Module1201
    Sub TinReturnListAddup(ByRef frmTIN)
        ' Any failing step is skipped and the next line runs, so a bad cell or a failed seek
        ' leaves only some fields updated rather than stopping the routine.
        On Error Resume Next
        Dim tmpGstNo As String = String.Empty
        Dim flag, i, _ReqPosition, UprodposReturn As Integer
        Dim StrUprodpos As String = String.Empty
        mytable8.Index = "product1"
        _ReqPosition = frmTIN.ListGrid2.Row
        ' A row with a blank column 0 is treated as empty, and the routine then does nothing.
        If frmTIN.ListGrid2.TextMatrix(_ReqPosition, 0).ToString.Trim.Length > 0 Then
            ' Text67 holds the row count, and the row's columns 9, 15 and 17 come off the matching
            ' totals before the grand total is rebuilt from them.
            frmTIN.Text67.Text = Val(frmTIN.Text67.Text) - 1
            frmTIN.Text79.Text = Val(frmTIN.Text79.Text) - frmTIN.ListGrid2.TextMatrix(_ReqPosition, 9)
            frmTIN.Text70.Text = Val(frmTIN.Text70.Text) - frmTIN.ListGrid2.TextMatrix(_ReqPosition, 15)
            frmTIN.Text78.Text = Val(frmTIN.Text78.Text) - Val(frmTIN.ListGrid2.TextMatrix(_ReqPosition, 17))

            'Please Add all the Total amount of Tax
            frmTIN.Text666.Text = Val(frmTIN.Text79.Text) + Val(frmTIN.Text70.Text) - Val(frmTIN.Text78.Text)
            StrUprodpos = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 1)
            If StrUprodpos = "" Then Exit Sub

            ' The product position is the text after the last space. For "ABC 42", LastIndexOf
            ' gives 3, flag becomes 4 and Val returns 42. With no space, flag is 0 and the whole
            ' string is used.
            flag = StrUprodpos.LastIndexOf(" ") + 1
            UprodposReturn = Val(StrUprodpos.Substring(flag))

            mytable8.Seek("=", UprodposReturn)
            If Not mytable8.NoMatch Then
                ' If the seek finds no product, tmpGstNo stays empty and lblUnitf5 keeps its
                ' earlier value, which is later passed to CInt for the multi-unit call.
                tmpGstNo = mytable8.Fields("pname").Value & "   " & mytable8.Fields("pno1").Value.ToString.Trim
                frmTIN.Text83.Text = mytable8.Fields("pack1").Value.ToString.Trim & " X " & mytable8.Fields("pack2").Value.ToString.Trim
                frmTIN.lblUnitf5.Text = mytable8.Fields("unit").Value
            End If
            frmTIN.Combo13.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 0)
            frmTIN.Combo8.Text = tmpGstNo
            frmTIN.Text71.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 2)
            frmTIN.Text81.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 3)
            frmTIN.Text74.Text = Val(frmTIN.ListGrid2.TextMatrix(_ReqPosition, 4))
            frmTIN.Text84.Text = Val(frmTIN.ListGrid2.TextMatrix(_ReqPosition, 5))
            frmTIN.Text77.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 6)
            frmTIN.Text76.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 7)
            frmTIN.Text72.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 8)
            frmTIN.Text68.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 9)
            frmTIN.Text75.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 10)
            frmTIN.MaskEdBox1.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 11)
            frmTIN.Combo11.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 12)
            frmTIN.Text82.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 13)
            frmTIN.Combo15.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 14)
            frmTIN.Text69.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 15)
            frmTIN.Text83.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 16)
            frmTIN.Text73.Text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 17)
            ' The row index is stored in Text85 so that later code can find the row that was
            ' lifted.
            frmTIN.Text85.Text = _ReqPosition.ToString
            frmTIN.txtProdPosReturn.text = frmTIN.ListGrid2.TextMatrix(_ReqPosition, 18)

            ' This runs before the grid row is cleared, because it reads the product position that
            ' column 18 holds.
            mdlTaxDetails.pmsSetTaxDetails_Remove_Account(frmTIN.pmsFrmTaxDetail_TINRET, CInt(frmTIN.txtProdPosReturn.text))


            '---------------------------------------------------------------------------------------------------------
            'Multiunit Sales Tin
            If sectorId = 5 Or frmTIN.useMultiUnit = 1 Then
                Dim u As New pmsClsMultiUnit_UC
                With u
                    .dmAddUpMultiUnitList(frmTIN.PmsUCMultiUnit2, frmTIN.Text74, frmTIN.dtMUnitTin_F5, UprodposReturn, CInt(frmTIN.txtProdPosReturn.Text), frmTIN.Text71.Text, CInt(frmTIN.lblUnitf5.Text), frmTIN.txtStripBoxLocation, False, frmTIN.Text83.Text, False, frmTIN.Text84.Name, frmTIN.Text81.Name, frmTIN.Text74.Name, frmTIN.Text6)
                End With
            End If
            '---------------------------------------------------------------------------------------------------------

            For i = 0 To frmTIN.ListGrid2.Cols - 1
                ' Column 18 keeps the product position and column 19 keeps the row status. Both
                ' must survive the clearing.
                If i = 18 Or i = 19 Then
                    Continue For
                End If
                frmTIN.ListGrid2.set_TextMatrix(_ReqPosition, i, "")
            Next
            If frmTIN.Command2.Text = "&Modify" Then
                ' In modify mode a blank or "M" status becomes "D". Any other status is left
                ' unchanged.
                If frmTIN.ListGrid2.TextMatrix(_ReqPosition, 19).ToString.Trim = "" Or frmTIN.ListGrid2.TextMatrix(_ReqPosition, 19).ToString.Trim = "M" Then
                    frmTIN.ListGrid2.set_TextMatrix(_ReqPosition, 19, "D")
                End If
            End If
            frmTIN.Text74.Focus()
            tmpGstNo = Nothing
            UprodposReturn = 0
            flag = 0
            StrUprodpos = Nothing
            ' Assigning Nothing to an Integer sets it to 0.
            _ReqPosition = Nothing
        End If

    End Sub

End Module
