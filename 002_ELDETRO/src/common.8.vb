' Keeps stock quantities in two forms: a decimal quantity, and a split into strip and tab counts
' based on each product's pack1 × pack2. StockChangeAll and SK_RefreshStockProdQty convert between
' these forms over the stock table through the shared G_Con connection, and StockChangeAll also
' relies on Mytable8 answering seeks on its Product1 index. The module also maps chart type and
' palette names to charting enums and reads a DAO column's type. CommonError clears two log files,
' then writes one line for each referenced assembly and one for each reference missing or
' mismatched in the startup folder, using mpReturnFormatedText for fixed-width columns and
' mpWriteToTextFile to overwrite or append.
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.VisualBasic.FileIO
Imports System.Management

Partial Module common


    ''' <summary>
    ''' Derives quantitystrip and quantitytab for each stock row from its decimal quantity: the
    ''' whole part becomes the strip count and the fraction is scaled by pack1 × pack2 from the
    ''' matching Mytable8 record. Rows whose pno1 has no match there are left untouched.
    ''' </summary>
    Public Sub StockChangeAll()
        ' With Resume Next, an error on one row, such as a bad field value or a failed update,
        ' moves on to the next statement instead of ending the loop, so the pass can finish with
        ' some rows unchanged.
        On Error Resume Next
        Dim mrs As New ADODB.Recordset
        Dim mCriteria As String = String.Empty
        Dim mPno1 As Integer
        Dim mPack1 As Double
        Dim mPack2 As Double
        Dim mQTY As Double
        Dim QtyInt As Double
        Dim mdiffStrip As Double
        Dim MTotalTab As Double
        Dim mstripQty As Double
        Dim mPackTab As Double

        mCriteria = "select stock.* from stock  order by pno1"
        mrs.Open(mCriteria, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        ' Seek uses the current index, so it must be set before the loop; rows are matched on pno1
        ' through Product1.
        Mytable8.Index = "Product1"
        If mrs.RecordCount > 0 Then
            mrs.MoveFirst()
            While mrs.EOF = False
                mPno1 = CInt(mrs.Fields("pno1").Value)
                Mytable8.Seek("=", mPno1)
                If Mytable8.NoMatch = False Then
                    ' Units per whole quantity, e.g. pack1 2 and pack2 5 give 10.
                    mPack1 = Mytable8.Fields("pack1").Value * Mytable8.Fields("pack2").Value
                    mQTY = CDbl(mrs.Fields("quantity").Value)
                    ' Int floors, so quantity 3.25 gives a strip count of 3 and a mdiffStrip of
                    ' 0.25.
                    QtyInt = Int(mQTY)
                    mdiffStrip = mQTY - QtyInt
                    MTotalTab = mdiffStrip * mPack1
                    ' A fraction that scales to less than one unit still counts as one: with 10
                    ' units, 3.05 gives 0.5, stored as 1. Anything else is truncated, so 3.25
                    ' gives 2.5, stored as 2.
                    If MTotalTab > 0 And MTotalTab < 1 Then
                        MTotalTab = 1
                    Else
                        MTotalTab = Int(MTotalTab)
                    End If
                    mrs.Edit()
                    mrs.Fields("quantitystrip").Value = QtyInt
                    mrs.Fields("quantitytab").Value = MTotalTab
                    mrs.Update()
                End If
                mrs.MoveNext()
            End While
        End If
        mrs = Nothing
        mPno1 = Nothing
        mPack1 = Nothing
        mPack2 = Nothing
        mQTY = Nothing
        QtyInt = Nothing
        mdiffStrip = Nothing
        MTotalTab = Nothing
        mstripQty = Nothing
        mPackTab = Nothing
        mCriteria = Nothing

    End Sub

    ''' <summary>
    ''' Syncs the decimal Qty and the StripQty/TabQty split for every Stock row joined to its
    ''' Product. With P_Type above 0 the split is the source and Qty is rebuilt; with the default 0,
    ''' Qty is the source and the split is rewritten.
    ''' </summary>
    Public Function SK_RefreshStockProdQty(Optional ByVal P_Type As Long = 0)
        On Error Resume Next
        Dim lPack1 As Double
        Dim lPack2 As Double
        Dim lPack As Double
        Dim lStockQty As Double
        Dim lStrip As Double
        Dim lTab As Double
        Dim lTempPack As Double
        Dim lQtyInTab As Double
        Dim lStripQty As Double
        Dim lStripVal As Double
        Dim lactualQty As Double
        Dim lActualTab As Double
        Dim lRs As New ADODB.Recordset
        Dim lStr As String = String.Empty
        lStr = ""
        lStr = "Select Product.Pack1 As Pack1,Product.Pack2 As Pack2,Stock.Quantity As Qty,Stock.QuantityStrip As StripQty,Stock.QuantityTab As TabQty From Stock INNER JOIN Product On Stock.Pno1 = Product.Pno1"
        lRs.Open(lStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Do While Not lRs.EOF
            ' Each field is first read through Val on its text, so a null, blank or non-numeric
            ' value becomes 0 instead of reaching CDbl, which would raise on it.
            If Val(lRs.Fields("Pack1").Value.ToString()) <> 0 Then
                lPack1 = CDbl(lRs.Fields("Pack1").Value)
            Else
                lPack1 = 0
            End If

            If Val(lRs.Fields("Pack2").Value.ToString()) <> 0 Then
                lPack2 = CDbl(lRs.Fields("Pack2").Value)
            Else
                lPack2 = 0
            End If

            If Val(lRs.Fields("Qty").Value.ToString()) <> 0 Then
                lStockQty = CDbl(lRs.Fields("Qty").Value)
            Else
                lStockQty = 0
            End If

            If Val(lRs.Fields("StripQty").Value.ToString()) <> 0 Then
                lStripQty = CDbl(lRs.Fields("StripQty").Value)
            Else
                lStripQty = 0
            End If

            If Val(lRs.Fields("TabQty").Value.ToString()) <> 0 Then
                lActualTab = CDbl(lRs.Fields("TabQty").Value)
            Else
                lActualTab = 0
            End If

            lPack = Val(lPack1) * Val(lPack2)

            ' Rows with a non-positive pack are skipped, which also keeps the divisions and Mod
            ' below away from a zero pack.
            If Val(lPack) > 0 Then
                If P_Type > 0 Then
                    ' Example: pack 10, StripQty 3 and TabQty 5 give 35 units, and 35 / 10 makes
                    ' Qty 3.5.
                    lTempPack = Val(lPack1) * Val(lPack2)
                    lQtyInTab = Val(lStripQty) * Val(lTempPack)
                    lStripVal = Val(lActualTab) + Val(lQtyInTab)
                    lStockQty = Val(lStripVal) / Val(lTempPack)
                    ' The format keeps two to four decimals, so 3.5 is stored as "3.50".
                    lRs.Fields("Qty").Value = Format(Val(lStockQty), "########0.00##")
                Else
                    lPack = Val(lPack1) * Val(lPack2)
                    ' Example: Qty 3.5 with pack 10 gives 35 units; 35 Mod 10 leaves 5 for TabQty,
                    ' and Fix(35 / 10) leaves 3 for StripQty.
                    lactualQty = Val(lStockQty) * Val(lPack)
                    lStripVal = Val(lactualQty) Mod Val(lPack)
                    lStripVal = Fix(Val(lStripVal))
                    lStrip = Val(lactualQty) / Val(lPack)
                    lStrip = Fix(Val(lStrip))
                    lRs.Fields("StripQty").Value = Val(lStrip)
                    lRs.Fields("TabQty").Value = Val(lStripVal)
                End If
                ' Writes the current row's changes back before the loop moves to the next row.
                lRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                lRs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            lRs.MoveNext()
        Loop

        If Not lRs Is Nothing Then
            lRs.Close()
        End If
        lPack1 = Nothing
        lPack2 = Nothing
        lPack = Nothing
        lStockQty = Nothing
        lStrip = Nothing
        lTab = Nothing
        lTempPack = Nothing
        lQtyInTab = Nothing
        lStripQty = Nothing
        lStripVal = Nothing
        lactualQty = Nothing
        lActualTab = Nothing
        lRs = Nothing
    End Function

    ''' <summary>
    ''' Maps a chart type name to its SeriesChartType by exact, case-sensitive match. Any other
    ''' name, including Nothing (which VB compares as an empty string), falls back to Column.
    ''' </summary>
    Public Function asReturnChartType(ByVal Typename As String) As System.Windows.Forms.DataVisualization.Charting.SeriesChartType
        Try
            If Typename = "Area" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
            ElseIf Typename = "Bar" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Bar
            ElseIf Typename = "BoxPlot" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.BoxPlot
            ElseIf Typename = "Bubble" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Bubble
            ElseIf Typename = "Candlestick" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Candlestick
            ElseIf Typename = "Column" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
            ElseIf Typename = "Doughnut" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Doughnut
            ElseIf Typename = "ErrorBar" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.ErrorBar
            ElseIf Typename = "FastLine" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
            ElseIf Typename = "FastPoint" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastPoint
            ElseIf Typename = "Funnel" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Funnel
            ElseIf Typename = "Kagi" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Kagi
            ElseIf Typename = "Line" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
            ElseIf Typename = "Pie" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
            ElseIf Typename = "Point" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
            ElseIf Typename = "PointAndFigure" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.PointAndFigure
            ElseIf Typename = "Pyramid" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pyramid
            ElseIf Typename = "Radar" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Radar
            ElseIf Typename = "Range" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Range
            ElseIf Typename = "RangeBar" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.RangeBar
            ElseIf Typename = "RangeColumn" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.RangeColumn
            ElseIf Typename = "Renko" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Renko
            ElseIf Typename = "Spline" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
            ElseIf Typename = "SplineArea" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.SplineArea
            ElseIf Typename = "SplineRange" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.SplineRange
            ElseIf Typename = "StackedArea" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedArea
            ElseIf Typename = "StackedArea100" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedArea100
            ElseIf Typename = "StackedBar" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedBar
            ElseIf Typename = "StackedBar100" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedBar100
            ElseIf Typename = "StackedColumn" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn
            ElseIf Typename = "StackedColumn100" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn100
            ElseIf Typename = "StepLine" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StepLine
            ElseIf Typename = "Stock" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Stock
            ElseIf Typename = "ThreeLineBreak" Then
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.ThreeLineBreak
            Else
                Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
            End If
        Catch ex As Exception
            Return System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
        End Try

    End Function

    ''' <summary>
    ''' Works like the chart type mapping, but the name is trimmed first. An unknown name gives
    ''' BrightPastel, and Nothing makes Trim throw, which the Catch also turns into BrightPastel.
    ''' </summary>
    Public Function asReturnChartPalette(ByVal pltName As String) As System.Windows.Forms.DataVisualization.Charting.ChartColorPalette
        Try
            If pltName.Trim = "None" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
            ElseIf pltName.Trim = "Bright" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
            ElseIf pltName.Trim = "Grayscale" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Grayscale
            ElseIf pltName.Trim = "Excel" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Excel
            ElseIf pltName.Trim = "Light" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Light
            ElseIf pltName.Trim = "Pastel" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
            ElseIf pltName.Trim = "EarthTones" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.EarthTones
            ElseIf pltName.Trim = "SemiTransparent" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SemiTransparent
            ElseIf pltName.Trim = "Berry" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Berry
            ElseIf pltName.Trim = "Chocolate" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Chocolate
            ElseIf pltName.Trim = "Fire" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Fire
            ElseIf pltName.Trim = "SeaGreen" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SeaGreen
            ElseIf pltName.Trim = "BrightPastel" Then
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.BrightPastel
            Else
                Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.BrightPastel
            End If
        Catch ex As Exception
            Return System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.BrightPastel
        End Try
    End Function

    ''' <summary>
    ''' Returns the DAO type of a column as a DaoFieldType, matching the column name
    ''' case-insensitively. An unknown table raises in the TableDefs lookup and jumps to Hell,
    ''' giving UnknownField.
    ''' </summary>
    Public Function GetFieldType(db As Microsoft.Office.Interop.Access.Dao.Database, ByVal tableName As String, ByVal columnName As String) As DaoFieldType

        On Error GoTo Hell

        Dim tblDef As Microsoft.Office.Interop.Access.Dao.TableDef = db.TableDefs(tableName)

        Dim objDataField As Microsoft.Office.Interop.Access.Dao.Field = Nothing
        Dim intTypeField As Integer = Nothing

        ' If no column matches, intTypeField stays 0, so the result then depends on whether 0 is a
        ' defined DaoFieldType value.
        For Each objDataField In tblDef.Fields
            If String.Compare(objDataField.Name, columnName, True) = 0 Then
                intTypeField = objDataField.Type
                Exit For
            End If

        Next

        ' A type code outside the enum becomes UnknownField instead of being cast to an undefined
        ' value.
        If [Enum].IsDefined(GetType(DaoFieldType), intTypeField) Then
            Return CType(intTypeField, DaoFieldType)
        Else
            Return DaoFieldType.UnknownField
        End If

' Reached only through On Error, since both branches above return.
Hell:
        Return DaoFieldType.UnknownField

    End Function

End Module

Public Partial Class CommonError
    ''' <summary>
    ''' Writes every assembly referenced by the running program to assemblylog.txt. References whose
    ''' dll is missing from the startup folder, or whose file version differs, also go to
    ''' MissingAssemblylog.txt, and each list keeps its own numbering.
    ''' </summary>
    Public Shared Sub mpShowAndStoreAssemblyInfoDesc()
        Dim index As Integer = 0
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim mFile As String = String.Empty
        Dim mFileTemp As String = String.Empty
        Dim mFilePath As String = String.Empty
        mFilePath = Application.StartupPath & "\operation\errorlog\assemblyinfo\"
        If Not IO.Directory.Exists(mFilePath) Then
            IO.Directory.CreateDirectory(mFilePath)
        End If
        mFile = Application.StartupPath & "\operation\errorlog\assemblyinfo\assemblylog.txt"
        mFileTemp = Application.StartupPath & "\operation\errorlog\assemblyinfo\MissingAssemblylog.txt"

        Dim lngFirst As Integer = 0
        Dim lngIsAfter As Integer = 0
        Dim lngSrNo As Integer = 0
        Dim lngSrNoTemp As Integer = 0
        Dim mString As String = String.Empty
        Dim mStringTemp As String = String.Empty

        ' Both logs are deleted first because most lines are appended. Without this, the
        ' missing-assembly log, whose first entry may come after lngIsAfter is already 1, would
        ' keep lines from earlier runs.
        mpDeleteFile(mFile)
        mpDeleteFile(mFileTemp)

        'getting assemmbly info
        For Each ref In ass.GetReferencedAssemblies()
            lngSrNo = lngSrNo + 1
            ' Only the first reference overwrites; every later one appends.
            If lngFirst = 0 Then
                lngIsAfter = 0
            Else
                lngIsAfter = 1
            End If
            mString = ""
            ' Columns are padded to 6 and 80 characters, so a line starts with "1." plus four
            ' spaces, then the dll name.
            mString = CommonError.mpReturnFormatedText(lngSrNo.ToString & ".", 6) & CommonError.mpReturnFormatedText(ref.Name & ".dll", 80) & "Version : " & ref.Version.ToString
            mpWriteToTextFile(mFile, mString, lngIsAfter)

            'check file exist or Not
            If Not IO.File.Exists(Application.StartupPath & "\" & ref.Name & ".dll") Then
                lngSrNoTemp = lngSrNoTemp + 1
                mStringTemp = ""
                mStringTemp = CommonError.mpReturnFormatedText(lngSrNoTemp.ToString & ".", 6) & CommonError.mpReturnFormatedText(ref.Name & ".dll", 80) & "Version : " & ref.Version.ToString
                mpWriteToTextFile(mFileTemp, mStringTemp, lngIsAfter)
            Else
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.StartupPath & "\" & ref.Name & ".dll")
                If Not ref.Version.ToString = fvi.FileVersion.ToString Then
                    lngSrNoTemp = lngSrNoTemp + 1
                    mStringTemp = ""
                    mStringTemp = CommonError.mpReturnFormatedText(lngSrNoTemp.ToString & ".", 6) & CommonError.mpReturnFormatedText(ref.Name & ".dll", 80) & CommonError.mpReturnFormatedText("Required Version : " & ref.Version.ToString, 50) & CommonError.mpReturnFormatedText("Available : " & fvi.FileVersion.ToString, 70)
                    mpWriteToTextFile(mFileTemp, mStringTemp, lngIsAfter)
                End If
            End If

            lngFirst = lngFirst + 1
        Next
    End Sub

    ''' <summary>
    ''' A path that does not exist is left alone.
    ''' </summary>
    Public Shared Sub mpDeleteFile(ByVal filePath As String)
        If IO.File.Exists(filePath) Then IO.File.Delete(filePath)
    End Sub

    ''' <summary>
    ''' Writes one line: isAfter 0 starts the file anew with it, 1 adds it after the lines already there.
    ''' </summary>
    Public Shared Sub mpWriteToTextFile(ByVal filePath As String, ByVal text As String, ByVal isAfter As Integer)
        ' Any value other than 0 appends, and each line ends with CR LF.
        If isAfter = 0 Then
            IO.File.WriteAllText(filePath, text & vbCrLf)
        Else
            IO.File.AppendAllText(filePath, text & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Pads the text on the right with spaces up to maxlength, so "12." with 6 becomes "12." plus
    ''' three spaces. Text already at or over maxlength comes back unchanged, not cut.
    ''' </summary>
    Public Shared Function mpReturnFormatedText(ByVal strtoformat As String, ByVal maxlength As Integer) As String
        Dim lvar As Integer
        lvar = maxlength - strtoformat.Length
        Dim tempstr As String = String.Empty
        For i = 0 To lvar - 1
            tempstr = tempstr + " "
        Next
        strtoformat = strtoformat & tempstr

        If strtoformat.Length > maxlength Then
        End If

        Return strtoformat
    End Function

End Class
