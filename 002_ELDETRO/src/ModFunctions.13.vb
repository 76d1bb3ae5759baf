' Keeps a text listing of all products in G_PRODUCTSTR and its row count in G_PRSDCOUNT. When
' G_PRODSELECTIONTABLE is set, it also mirrors both into the first row of the ProdSelection table,
' so the listing can be reused instead of rebuilt. P_Type 0 builds the listing, or checks that the
' saved one is still current. P_Type 1, 2 and 3 patch a single product's row into the existing
' text after an add, delete or change, so they rely on the listing already holding every product.
' Rows are found by splitting the text on Chr(13) and each row on Chr(9), then comparing the first
' field with the product number.
Option Strict Off
Option Explicit On

Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports System.Security.Authentication
Imports Ionic.Zip
Imports System.IO
Imports System.Data.SqlClient
Imports Newtonsoft.Json


Imports ADODB
Partial Module ModFunctions

    ''' <summary>
    ''' Results come only through the two globals and the ProdSelection row. The function result is
    ''' never assigned, so it returns Nothing. P_Pno matters only for modes 1 to 3, and neither
    ''' ByRef parameter is changed.
    ''' </summary>
    Public Function Sk_RefreshProdSelRsd(Optional ByRef P_Pno As Integer = 0, Optional ByRef P_Type As Integer = 0)
        '----------------------------------------------------------------------------------
        '       P_Type =   0 ==> To Initialize ProdSelection
        '                  1 ==> For Add New Product
        '                  2 ==> For Delete Any Product
        '                  3 ==> For Update/Modify Any Product
        '----------------------------------------------------------------------------------
        Dim KProdStr As String = String.Empty
        ' Every error is ignored and execution continues with the next statement. A failed Open, a
        ' missing field or an out-of-range index therefore does not stop the later steps, so code
        ' added here cannot rely on an exception to abort.
        On Error Resume Next
        Dim StrTmp
        Dim ArrTmp
        Dim Cntr
        ' KRecordCount is only set when G_PRODSELECTIONTABLE is true. Otherwise it stays Empty,
        ' which compares as 0, so mode 0 always takes the full-rebuild branch.
        Dim KRecordCount
        Dim Rsd As New Recordset
        Dim KSQLStr
        Dim Method1SQL
        Dim LastCountVal
        Dim JCnt
        Dim JRow As Object
        Dim mlen

        If P_Type = 0 Then
            '----------------------------------------------
            If G_PRODSELECTIONTABLE Then
                ' Only the saved count and the first non-blank character of the saved listing are
                ' read. That is enough to tell whether a usable listing exists without fetching
                ' the whole long text.
                Rsd.Open("Select Top 1 ProdCount, Left(LTrim(ProductStr), 1) As ProductStrMarker From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                KRecordCount = Rsd.RecordCount
                If KRecordCount > 0 Then
                    ' Convert.ToString turns a null marker into an empty string, which the
                    ' staleness test below treats the same as a blank listing.
                    KProdStr = Convert.ToString(Rsd.Fields("ProductStrMarker").Value)
                    If Not IsDBNull(Rsd.Fields("ProdCount").Value) Then LastCountVal = Rsd.Fields("ProdCount").Value
                End If
                Rsd.Close()
            End If

            'On Initialization
            Rsd.Open("Select Count(Pno1) As Nprd From Product", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
            ' The live number of Product rows becomes G_PRSDCOUNT. The saved ProdCount is compared
            ' with this value to decide whether the saved listing is stale.
            If Rsd.Fields("Nprd").Value <> Val("") Then
                G_PRSDCOUNT = Rsd.Fields("Nprd").Value
            Else
                G_PRSDCOUNT = 0
            End If
            Rsd.Close()

            ' No saved row means a full build followed by AddNew. With a saved row, the listing is
            ' rebuilt and overwritten only when the test below finds it stale.
            If KRecordCount = 0 Then
                'Method - 2
                KSQLStr = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"
                ' Pno1 must stay the first column, because modes 2 and 3 find a product by
                ' comparing the first Chr(9)-separated field of each row with P_Pno. Rows come
                ' ordered by product name. The last column is derived from a count of the
                ' product's ProdCompdetail rows that join to Comp.
                Rsd.Open("SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & KSQLStr & ")<>null,(" & KSQLStr & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode Order By product.pname", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdUnspecified)
                If Not Rsd.EOF Then
                    ' GetString joins every row into one text block, and each row, the last
                    ' included, ends with the row delimiter. The later edits depend on that
                    ' trailing delimiter when they trim one character.
                    G_PRODUCTSTR = Rsd.GetString(StringFormatEnum.adClipString, -1, "", "", "")
                Else
                    G_PRODUCTSTR = ""
                End If
                Rsd.Close()

                'SAVING IN THE PRODSELECTION FILE
                If G_PRODSELECTIONTABLE Then
                    ' AddNew creates the single saved row. Later modes read and overwrite only the
                    ' record that is current right after Open, which is the first one.
                    Rsd.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)
                    Rsd.AddNew()
                    Rsd.Fields("ProdCount").Value = G_PRSDCOUNT
                    Rsd.Fields("ProductStr").Value = G_PRODUCTSTR
                    Rsd.Update()
                    Rsd.Close()
                End If
            Else
                ' Rebuild when the saved count differs from the live count, or when the saved
                ' listing starts blank. Example: a saved ProdCount of 120 with 121 products now
                ' triggers a rebuild. A count of 120 against 120 with a non-blank listing skips it
                ' and leaves G_PRODUCTSTR as it was.
                If (KRecordCount > 0 And (Val(LastCountVal) <> Val(G_PRSDCOUNT))) Or (KRecordCount > 0 And String.IsNullOrEmpty(KProdStr)) Then
                    'Method - 2
                    KSQLStr = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"
                    Rsd.Open("SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & KSQLStr & ")<>null,(" & KSQLStr & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode Order By product.pname", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdUnspecified)
                    If Not Rsd.EOF Then
                        G_PRODUCTSTR = Rsd.GetString(StringFormatEnum.adClipString, -1, "", "", "")
                    Else
                        G_PRODUCTSTR = ""
                    End If
                    Rsd.Close()

                    'SAVING IN THE PRODSELECTION FILE
                    If G_PRODSELECTIONTABLE Then
                        Rsd.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)
                        ' No AddNew here: the fields of the existing first row are overwritten and
                        ' saved through UpdateBatch on the current record.
                        Rsd.Fields("ProdCount").Value = G_PRSDCOUNT
                        Rsd.Fields("ProductStr").Value = G_PRODUCTSTR
                        Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                        Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                        Rsd.Close()
                    End If
                End If
            End If
            '----------------------------------------------
        ElseIf P_Type = 1 Then
            '----------------------------------------------
            KSQLStr = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"
            ' Same column list as the full build, limited to one product. The fetched row
            ' therefore has the same shape as the others and can be spliced straight into the
            ' listing.
            Rsd.Open("SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & KSQLStr & ")<>null,(" & KSQLStr & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode Where Product.Pno1 = (" & Val(P_Pno) & ") Order By product.pname", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdUnspecified)
            If Not Rsd.EOF Then
                ' Despite its name, Method1SQL holds row text, not SQL. It keeps its trailing row
                ' delimiter, so prepending it leaves the row separators intact.
                Method1SQL = Rsd.GetString(StringFormatEnum.adClipString, -1, "", "", "")
            Else
                Method1SQL = ""
            End If
            Rsd.Close()

            'SAVING IN THE PRODSELECTION FILE
            If G_PRODSELECTIONTABLE Then
                Rsd.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)
                KRecordCount = Rsd.RecordCount
                ' When a saved row exists, its count and listing replace the in-memory globals
                ' before the new row is added. The saved copy is what gets extended and written
                ' back.
                If KRecordCount > 0 Then
                    '--------------
                    If Rsd.Fields("ProdCount").Value <> "" Then G_PRSDCOUNT = Rsd.Fields("ProdCount").Value
                    If Rsd.Fields("ProductStr").Value <> "" Then G_PRODUCTSTR = Rsd.Fields("ProductStr").Value
                    ' The new row goes at the front rather than in name order. Example: a 50-row
                    ' listing becomes 51 rows with the added product first.
                    G_PRODUCTSTR = Method1SQL & G_PRODUCTSTR
                    G_PRSDCOUNT = G_PRSDCOUNT + 1
                    Rsd.Fields("ProdCount").Value = G_PRSDCOUNT
                    Rsd.Fields("ProductStr").Value = G_PRODUCTSTR
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    '--------------
                Else
                    '--------------
                    G_PRODUCTSTR = Method1SQL & G_PRODUCTSTR
                    ' Without a saved row, only the in-memory listing and count change; nothing is
                    ' written to the table.
                    G_PRSDCOUNT = G_PRSDCOUNT + 1
                    '--------------
                End If
                Rsd.Close()
            Else
                '--------------
                G_PRODUCTSTR = Method1SQL & G_PRODUCTSTR
                G_PRSDCOUNT = G_PRSDCOUNT + 1
                '--------------
            End If
            '----------------------------------------------
        ElseIf P_Type = 2 Then
            '----------------------------------------------

            Method1SQL = ""
            If G_PRODSELECTIONTABLE Then
                Rsd.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)
                KRecordCount = Rsd.RecordCount
                If KRecordCount > 0 Then
                    '--------------
                    If Rsd.Fields("ProdCount").Value <> "" Then G_PRSDCOUNT = Rsd.Fields("ProdCount").Value
                    If Rsd.Fields("ProductStr").Value <> "" Then G_PRODUCTSTR = Rsd.Fields("ProductStr").Value
                    ' A deleted row is replaced by the last product row instead of shifting the
                    ' rest up. The listing ends with Chr(13), so Split yields an empty final
                    ' element, which makes UBound - 1 the last real row. Example: rows A, B, C
                    ' each ending in Chr(13) split into A, B, C and an empty element (UBound 3).
                    ' Deleting A puts C in slot 0 and blanks slot 2, giving C, B, empty, empty.
                    ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                    For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                        StrTmp = ArrTmp(Cntr)
                        Dim KX
                        KX = Split(StrTmp, Chr(9))
                        If Val(KX(0)) = Val(P_Pno) Then
                            JCnt = UBound(ArrTmp)
                            JRow = ArrTmp(JCnt - 1)
                            ArrTmp(Cntr) = JRow
                            ArrTmp(JCnt - 1) = ""
                            Exit For
                        End If
                    Next Cntr
                    G_PRODUCTSTR = Join(ArrTmp, Chr(13))
                    mlen = Len(Trim(G_PRODUCTSTR))
                    ' Join leaves one extra delimiter from the blanked slot, and cutting the final
                    ' character removes it. In the example, the text becomes C then B, each
                    ' followed by a single Chr(13). Row order is no longer by name after a delete.
                    G_PRODUCTSTR = Left(G_PRODUCTSTR, (mlen - 1))
                    ' The count drops by one and is then written back with the shortened listing.
                    G_PRSDCOUNT = G_PRSDCOUNT - 1
                    Rsd.Fields("ProdCount").Value = G_PRSDCOUNT
                    Rsd.Fields("ProductStr").Value = G_PRODUCTSTR
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    '--------------
                Else
                    '--------------
                    ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                    For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                        StrTmp = ArrTmp(Cntr)
                        Dim MX
                        MX = Split(StrTmp, Chr(9))
                        If Val(MX(0)) = Val(P_Pno) Then
                            JCnt = UBound(ArrTmp)
                            JRow = ArrTmp(JCnt - 1)
                            ArrTmp(Cntr) = JRow
                            ArrTmp(JCnt - 1) = ""
                            Exit For
                        End If
                    Next Cntr
                    G_PRODUCTSTR = Join(ArrTmp, Chr(13))
                    mlen = Len(Trim(G_PRODUCTSTR))
                    G_PRODUCTSTR = Left(G_PRODUCTSTR, (mlen - 1))
                    G_PRSDCOUNT = G_PRSDCOUNT - 1
                    '--------------
                End If
                Rsd.Close()
            Else
                '--------------
                Dim BX
                ' Without the ProdSelection table, the delete is applied to the globals alone,
                ' using the same swap of the last row into the matched slot.
                ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                    StrTmp = ArrTmp(Cntr)
                    BX = Split(StrTmp, Chr(9))
                    If Val(BX(0)) = Val(P_Pno) Then
                        JCnt = UBound(ArrTmp)
                        JRow = ArrTmp(JCnt - 1)
                        ArrTmp(Cntr) = JRow
                        ArrTmp(JCnt - 1) = ""
                        Exit For
                    End If
                Next Cntr
                G_PRODUCTSTR = Join(ArrTmp, Chr(13))
                mlen = Len(Trim(G_PRODUCTSTR))
                G_PRODUCTSTR = Left(G_PRODUCTSTR, (mlen - 1))
                G_PRSDCOUNT = G_PRSDCOUNT - 1
                '--------------
            End If
            '----------------------------------------------
        ElseIf P_Type = 3 Then
            '----------------------------------------------
            KSQLStr = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"
            ' Update mode re-reads the changed product with the same columns, so the replacement
            ' row matches the layout of the rest of the listing.
            Rsd.Open("SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & KSQLStr & ")<>null,(" & KSQLStr & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode Where Product.Pno1 = (" & Val(P_Pno) & ") Order By product.pname", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, CommandTypeEnum.adCmdUnspecified)
            If Not Rsd.EOF Then
                Method1SQL = Rsd.GetString(StringFormatEnum.adClipString, -1, "", "", "")
            Else
                Method1SQL = ""
            End If
            Rsd.Close()
            mlen = Len(Trim(Method1SQL))
            ' The trailing delimiter is cut because this text replaces a single array element, and
            ' Join supplies the separators. Left in place, it would add an empty row after the
            ' updated product.
            Method1SQL = Left(Method1SQL, (mlen - 1))

            'SAVING IN THE PRODSELECTION FILE
            If G_PRODSELECTIONTABLE Then
                Rsd.Open("Select * From ProdSelection", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic, CommandTypeEnum.adCmdUnspecified)
                KRecordCount = Rsd.RecordCount
                If KRecordCount > 0 Then
                    '--------------
                    If Rsd.Fields("ProdCount").Value <> "" Then G_PRSDCOUNT = Rsd.Fields("ProdCount").Value
                    If Rsd.Fields("ProductStr").Value <> "" Then G_PRODUCTSTR = Rsd.Fields("ProductStr").Value
                    ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                    For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                        StrTmp = ArrTmp(Cntr)
                        Dim KT
                        KT = Split(StrTmp, Chr(9))
                        If Val(KT(0)) = Val(P_Pno) Then
                            ' The matched row is replaced where it stands, so its position and the
                            ' row count stay the same. Only the first row with that product number
                            ' is replaced.
                            ArrTmp(Cntr) = Method1SQL
                            Exit For
                        End If
                    Next Cntr
                    G_PRODUCTSTR = Join(ArrTmp, Chr(13))
                    ' The count is written back unchanged, because an update neither adds nor
                    ' removes rows.
                    Rsd.Fields("ProdCount").Value = G_PRSDCOUNT
                    Rsd.Fields("ProductStr").Value = G_PRODUCTSTR
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    Rsd.UpdateBatch(AffectEnum.adAffectCurrent)
                    '--------------
                Else
                    '--------------
                    ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                    For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                        StrTmp = ArrTmp(Cntr)
                        Dim KZ
                        KZ = Split(StrTmp, Chr(9))
                        If Val(KZ(0)) = Val(P_Pno) Then
                            ArrTmp(Cntr) = Method1SQL
                            Exit For
                        End If
                    Next Cntr
                    G_PRODUCTSTR = Join(ArrTmp, Chr(13))
                    '--------------
                End If
                Rsd.Close()
            Else
                '--------------
                ArrTmp = Split(G_PRODUCTSTR, Chr(13))
                ' Without the table, only G_PRODUCTSTR is patched. The changed product keeps its
                ' slot, using the fetched row stripped of its delimiter.
                For Cntr = LBound(ArrTmp) To UBound(ArrTmp)
                    StrTmp = ArrTmp(Cntr)
                    Dim KY
                    KY = Split(StrTmp, Chr(9))
                    If Val(KY(0)) = Val(P_Pno) Then
                        ArrTmp(Cntr) = Method1SQL
                        Exit For
                    End If
                Next Cntr
                G_PRODUCTSTR = Join(ArrTmp, Chr(13))
            End If
            '----------------------------------------------
        End If
    End Function

End Module
