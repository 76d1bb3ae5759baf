' Shared data-access and form helpers used across the program, built around module-level caches:
' parameter tables, party and product lists, and batch column definitions. Loaders fill these
' caches on first use or on request, and callers read them again later. The party and product
' caches follow changes recorded elsewhere. getNewPartyRow and getNewProductRow copy rows tagged
' ADD, MOD or DEL into PartyNewRows and ProductNewRows, and KbCreateDataTableForAllQueries applies
' them before clearing the company's marker. Serial numbers are reserved by inserting a
' Tbl-plus-number key into table XXX. Each reload of a parameter table runs the QTYDETAILONF2
' normalization.
Imports System.Data.OleDb

Module KbModCommonForAll
    ''' <summary>
    ''' Decides whether a parameter cell counts as switched on. The text TRUE in any letter case is
    ''' on, and so is any number other than zero. For example "-1" and "2" give True, while "0",
    ''' "Yes", blank, Nothing, DBNull and any exception give False.
    ''' </summary>
    Private Function pmsIsEnabledParameterValue(ByVal value As Object) As Boolean
        Try
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            Dim valueStr = value.ToString().Trim()
            If valueStr = "" Then Return False
            If valueStr.Equals("TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            Dim d As Double
            If Double.TryParse(valueStr, d) Then Return d <> 0
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' If any of the three auto-show flags in the parameter table is on, and Parameter2 holds 0 for
    ''' QTYDETAILONF2, sets it to 1 in the database and in dtParameter2. Every exception is
    ''' swallowed, so GetParameter2DataTable and GetParameterDataTable, which call this right after
    ''' loading, never fail because of it.
    ''' </summary>
    Private Sub pmsNormalizeQtyDetailOnF2ForLegacyAutoHistory()
        Try
            ' With no connection string there is nothing to read or write, so the method leaves
            ' every table as it is.
            If String.IsNullOrWhiteSpace(pms.ADOStrcnn) Then Exit Sub

            Dim legacyAutoF2ConfigEnabled = False
            ' A loaded dtParameter is read from row 0 first. Each flag is checked only if its
            ' column exists, so a cache that lacks one of the three columns still decides from the
            ' others.
            If dtParameter IsNot Nothing AndAlso dtParameter.Rows.Count > 0 Then
                Dim paraRow = dtParameter.Rows(0)
                If dtParameter.Columns.Contains("SaleAutoshowqtyF2") Then legacyAutoF2ConfigEnabled = legacyAutoF2ConfigEnabled OrElse pmsIsEnabledParameterValue(paraRow("SaleAutoshowqtyF2"))
                If dtParameter.Columns.Contains("ToutAutoshowqtyF2") Then legacyAutoF2ConfigEnabled = legacyAutoF2ConfigEnabled OrElse pmsIsEnabledParameterValue(paraRow("ToutAutoshowqtyF2"))
                If dtParameter.Columns.Contains("apprateshowautoonqty") Then legacyAutoF2ConfigEnabled = legacyAutoF2ConfigEnabled OrElse pmsIsEnabledParameterValue(paraRow("apprateshowautoonqty"))
            Else
                ' With no cached parameter row, the three flags are read straight from the first
                ' parameter row. If a column is missing the query throws, and the Catch ends the
                ' method with nothing changed.
                Using conParameter As New OleDbConnection(pms.ADOStrcnn)
                    Using cmdParameter As New OleDbCommand("select top 1 SaleAutoshowqtyF2, ToutAutoshowqtyF2, apprateshowautoonqty from parameter", conParameter)
                        conParameter.Open()
                        Using rdrParameter As OleDbDataReader = cmdParameter.ExecuteReader()
                            If rdrParameter.Read() Then
                                legacyAutoF2ConfigEnabled = pmsIsEnabledParameterValue(rdrParameter("SaleAutoshowqtyF2")) OrElse pmsIsEnabledParameterValue(rdrParameter("ToutAutoshowqtyF2")) OrElse pmsIsEnabledParameterValue(rdrParameter("apprateshowautoonqty"))
                            End If
                        End Using
                    End Using
                End Using
            End If

            If Not legacyAutoF2ConfigEnabled Then Exit Sub

            ' Integer.TryParse sets this to 0 when the text is not an integer, so non-numeric text
            ' also goes on to the update, where Val(FieldValue1)=0 decides.
            Dim rowCountBefore As Integer = -1
            Using conParameter2 As New OleDbConnection(pms.ADOStrcnn)
                conParameter2.Open()
                Using cmdReadQtyDetail As New OleDbCommand("select top 1 FieldValue1 from Parameter2 where UCase(FieldName1)='QTYDETAILONF2'", conParameter2)
                    Dim existingValue = cmdReadQtyDetail.ExecuteScalar()
                    ' When there is no QTYDETAILONF2 row, or its value is null, the method stops;
                    ' no row is ever inserted.
                    If existingValue Is Nothing OrElse IsDBNull(existingValue) Then Exit Sub
                    Integer.TryParse(existingValue.ToString(), rowCountBefore)
                End Using

                ' Any stored value other than 0, such as 2, is left untouched.
                If rowCountBefore <> 0 Then Exit Sub

                ' The WHERE clause repeats the zero test in SQL, so a value changed by someone
                ' else since the read is not overwritten. UCase makes the field-name match ignore
                ' case, as the read did.
                Using cmdUpdateQtyDetail As New OleDbCommand("update Parameter2 set FieldValue1=1 where UCase(FieldName1)='QTYDETAILONF2' and Val(FieldValue1)=0", conParameter2)
                    Dim affectedRows = cmdUpdateQtyDetail.ExecuteNonQuery()
                    ' When no row was updated the cache is left as loaded, so it does not claim a
                    ' change the database lacks.
                    If affectedRows <= 0 Then Exit Sub
                End Using
            End Using

            ' Mirrors the update in the first cached row whose FieldName1 matches ignoring case
            ' and spaces. This is skipped when the cache is empty or lacks the two columns.
            If dtParameter2 IsNot Nothing AndAlso dtParameter2.Rows.Count > 0 AndAlso dtParameter2.Columns.Contains("FieldName1") AndAlso dtParameter2.Columns.Contains("FieldValue1") Then
                For Each row1 As DataRow In dtParameter2.Rows
                    If row1("FieldName1").ToString().Trim().Equals("QTYDETAILONF2", StringComparison.OrdinalIgnoreCase) Then
                        row1("FieldValue1") = 1
                        Exit For
                    End If
                Next
            End If
        Catch
        End Try
    End Sub

    Public DataDate As Date
    Private P_query As String = String.Empty
    ''' <summary>
    ''' Shared connection passed to the query helpers. KbCreateDataTableForAllQueries replaces it
    ''' with a new, unopened connection built from ADOStrcnn on every call.
    ''' </summary>
    Public G_con1 As OleDbConnection
    Public cmd1 As New OleDbCommand
    Public adp1 As New OleDbDataAdapter
    Private con As String = String.Empty
    Public invid As Object
    Public GetdataGrid_Value As String = String.Empty
    Public GetdataGrid_Value1 As String = String.Empty
    Public ReturnColl As Integer
    Public FocusColl As Integer
    Public ReturnColl1 As Integer
    Public EscPressed As Boolean = False
    Public commondatagridform As String = String.Empty
    Public commondatagridparameter As Integer = 0
    ''' <summary>
    ''' Text held when a box gains focus in KbGotFocusOnControl. KbLostFocusOnControl writes it back
    ''' into non-master multiline boxes.
    ''' </summary>
    Public CurText As String = String.Empty
    Public dtDiscount As New DataTable("Discount")
    ''' <summary>
    ''' With "As New" on a list of names, each variable gets its own DataTable instance. dtParameter
    ''' caches the parameter row; dtParameter2 caches parameter2 rows keyed by FieldName1.
    ''' </summary>
    Public dtParameter2, dtParameter As New DataTable
    ''' <summary>
    ''' Rows carrying an Activity column of ADD, MOD or DEL, pending to be applied to the cached
    ''' lists. The refresh subs replace each table whole under its lock instead of editing it.
    ''' </summary>
    Public PartyNewRows, ProductNewRows As New DataTable
    ''' <summary>
    ''' Refresh gates: 0 means idle and 1 means a refresh is running. Interlocked.CompareExchange
    ''' lets exactly one caller claim a gate, and overlapping callers return at once.
    ''' </summary>
    Private partyRefreshGate As Integer = 0
    Private productRefreshGate As Integer = 0
    ''' <summary>
    ''' These locks guard only the swap of the PartyNewRows and ProductNewRows references, not later
    ''' reads or edits of the tables.
    ''' </summary>
    Private ReadOnly partyRowsSyncRoot As New Object()
    Private ReadOnly productRowsSyncRoot As New Object()
    Private ReadOnly activityTableSchemaSyncRoot As New Object()
    ''' <summary>
    ''' Remembers whether a table exists, keyed by connection string and table name joined with a
    ''' NUL character, compared ignoring case. A result stays cached until
    ''' InvalidateActivityTableSchemaCache clears it.
    ''' </summary>
    Private ReadOnly activityTableSchemaCache As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Party column list stored by KbPartyThreadTsk after prefixes and brackets are removed.
    ''' KbCreateDataTableForAllQueries uses it to project pending party rows to the caller's
    ''' columns.
    ''' </summary>
    Public partyCustQuery As String = String.Empty
    Public productCustQuery As String = String.Empty
    Public dtGroup As New DataTable
    Public dtBatch As New DataTable("dtBatch")
    ''' <summary>
    ''' Maps each dtBatch column name (asfld0 to asfld24) to its display caption, one entry per
    ''' column.
    ''' </summary>
    Public aDictBatch As New Dictionary(Of String, String)
    Public dtInTernalPara As New DataTable
    Public ColWidth As String = String.Empty
    Public ColHeaderText As String = String.Empty
    Public ColAlign As String = String.Empty
    Public ColFormat As String = String.Empty
    ''' <summary>
    ''' Party holds the rows of one account type with twelve columns removed. PartyTableAll holds
    ''' every party with status Continue and all columns; both are filled by KbPartyThreadTsk.
    ''' </summary>
    Public Party As New DataTable
    Public PartyTableAll As New DataTable
    Public Product As New DataTable

    ''' <summary>
    ''' Module constructor, run once before the module is first used. It builds the 25 dtBatch
    ''' columns and their captions. asfld12, 13, 18, 21, 23 and 24 are Double, asfld22 is Date, and
    ''' the rest are String; the caption keys in aDictBatch match these column names one for one.
    ''' </summary>
    Sub New()
        dtBatch.Columns.Add(New DataColumn("asfld0", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld1", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld2", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld3", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld4", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld5", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld6", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld7", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld8", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld9", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld10", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld11", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld12", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld13", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld14", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld15", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld16", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld17", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld18", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld19", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld20", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld21", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld22", GetType(Date)))
        dtBatch.Columns.Add(New DataColumn("asfld23", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld24", GetType(Double)))

        aDictBatch.Add("asfld0", "PUR TAX")
        aDictBatch.Add("asfld1", "BATCH NAME")
        aDictBatch.Add("asfld2", "QTY")
        aDictBatch.Add("asfld3", "EXP DATE")
        aDictBatch.Add("asfld4", "MRP")
        aDictBatch.Add("asfld5", "SCHEME")
        aDictBatch.Add("asfld6", "SALE RATE")
        aDictBatch.Add("asfld7", "TRADE RATE")
        aDictBatch.Add("asfld8", "INST RATE")
        aDictBatch.Add("asfld9", "PUR RATE")
        aDictBatch.Add("asfld10", "NET RATE")
        aDictBatch.Add("asfld11", "PUR DIS")
        aDictBatch.Add("asfld12", "PUR NET DIS")
        aDictBatch.Add("asfld13", "S MARGIN")
        aDictBatch.Add("asfld14", "SUPPLIER")
        aDictBatch.Add("asfld15", "INVNO")
        aDictBatch.Add("asfld16", "DATE")
        aDictBatch.Add("asfld17", "GODOWN")
        aDictBatch.Add("asfld18", "CASES")
        aDictBatch.Add("asfld19", "DISC")
        aDictBatch.Add("asfld20", "S TAX PLAN")
        aDictBatch.Add("asfld21", "ACT PUR RATE")
        aDictBatch.Add("asfld22", "MFGDT")
        aDictBatch.Add("asfld23", "QTY TMP")
        aDictBatch.Add("asfld24", "S.DIS")
    End Sub

    ''' <summary>
    ''' Marks a box as active: saves its text in CurText, highlights the box and its label, and
    ''' selects all text. On Error Resume Next lets the remaining steps run even when one control
    ''' reference fails.
    ''' </summary>
    Public Sub KbGotFocusOnControl(ByVal TxtBox As TextBox, ByVal LblName As Label)
        On Error Resume Next
        CurText = TxtBox.Text
        LblName.BorderStyle = BorderStyle.Fixed3D
        LblName.BackColor = Color.SeaShell
        TxtBox.BackColor = Color.GreenYellow
        TxtBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Reverses the label highlight from KbGotFocusOnControl. For a non-master multiline box, it
    ''' puts back the CurText saved on focus, dropping edits made since. Master boxes keep a
    ''' LightGoldenrodYellow background, others turn white.
    ''' </summary>
    Public Sub KbLostFocusOnControl(ByVal FrmName As Form, ByVal TxtBox As TextBox, ByVal LblName As Label, ByVal IsMasterBox As Boolean, Optional ByVal IsMultiLine As Boolean = False)
        On Error Resume Next
        LblName.BorderStyle = BorderStyle.None
        LblName.BackColor = Color.Transparent
        If IsMasterBox = False Then
            If IsMultiLine = True Then TxtBox.Text = CurText
            TxtBox.BackColor = Color.White
        Else
            TxtBox.BackColor = Color.LightGoldenrodYellow
        End If
    End Sub

    ''' <summary>
    ''' Returns False after a message and refocus when a TextBox or MaskedTextBox shows one of the
    ''' empty forms: an empty string, two carriage returns, or an unfilled time or date mask. Any
    ''' other control type passes with True.
    ''' </summary>
    Public Function KbTestForm(ByVal TxtBox As Control, ByVal FldCap As String) As Boolean
        On Error Resume Next
        KbTestForm = True
        If TypeOf TxtBox Is TextBox Or TypeOf TxtBox Is MaskedTextBox Then
            ' Two carriage returns count as empty, as a multiline box may hold them with no real
            ' text.
            Dim X As Object = Chr(13) & Chr(13)
            If TxtBox.Text = X Or TxtBox.Text = "" Or TxtBox.Text = "  :" Or TxtBox.Text = "  :  :   " Or TxtBox.Text = "  /  /" Then
                MsgBox("Please Enter The " & FldCap & ".", vbInformation)
                TxtBox.Focus()
                KbTestForm = False
            End If
        End If
    End Function

    Public Function KbGetCurrentServerDateTime()
        Exit Function
    End Function

    ''' <summary>
    ''' Reads .Text late-bound from two controls, converts both to Date, and returns the end time
    ''' minus the start time as TimeSpan text. For example 10:15:00 to 11:45:30 gives "01:30:30",
    ''' and an end before the start gives a negative value. An unfilled "  :  :   " mask in either
    ''' control returns an empty string.
    ''' </summary>
    Public Function KbGetTimeDuration(ByVal StartTime As Object, ByVal EndTime As Object) As String
        On Error Resume Next
        Dim StartHour, EndHour As Date
        Dim Timespan As TimeSpan
        StartHour = StartTime.Text
        EndHour = EndTime.Text
        KbGetTimeDuration = ""
        If StartTime.Text = "  :  :   " Or EndTime.Text = "  :  :   " Then Exit Function
        Timespan = EndHour.Subtract(StartHour)
        KbGetTimeDuration = Timespan.ToString
        KbGetTimeDuration = KbGetTimeDuration
    End Function

    ''' <summary>
    ''' Checks a MaskedTextBox by its mask and returns False after a message and refocus at the
    ''' first bad part. For a date it checks a day of 1-31, a month of 1-12 and a year inside the
    ''' Company year range. For a time it checks the hour, minutes, optional seconds and AM or PM.
    ''' Day and month are checked separately, so a day of 31 passes in any month.
    ''' </summary>
    Public Function KbValidateDateTime(ByVal DateTimeMaskedTextBox As MaskedTextBox) As Boolean
        On Error Resume Next
        Dim fldval As Integer
        Dim DateTimeStr As String = String.Empty
        Dim ObjDataAdp As New DataTable
        Dim Query As String = String.Empty
        Dim ddd As DateTime
        Dim Datemask As Object
        Dim CurryFrom As Object = ""
        Dim CurryTo As Object = ""
        KbValidateDateTime = True
        If TypeOf (DateTimeMaskedTextBox) Is MaskedTextBox Then
            Datemask = DateTimeMaskedTextBox.Mask
        End If
        If DateTimeMaskedTextBox.Mask = "##/##/####" Then
            ' For a non-numeric day the conversion to Integer fails, On Error Resume Next skips
            ' the assignment, and fldval stays 0, so the day check below reports it.
            fldval = Left$(DateTimeMaskedTextBox.Text, 2)
            If fldval > 0 And fldval <= 31 Then
            Else
                MsgBox("Please Enter Valid Date(Between 1-31).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                KbValidateDateTime = False
                Exit Function
            End If
            fldval = Mid$(DateTimeMaskedTextBox.Text, 4, 2)
            If fldval > 0 And fldval <= 12 Then
            Else
                MsgBox("Please Enter Valid Month(Between 1-12).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                KbValidateDateTime = False
                Exit Function
            End If
            ' The year range comes from the first Company row, read through G_con1. When Company
            ' has no rows, the year is not checked.
            Query = "SELECT Company.YearFrom, Company.YearTo FROM Company"
            ObjDataAdp.Clear()
            ObjDataAdp.Dispose()
            ObjDataAdp = KE_as_TableDataListInDataTable(Query, G_con1)
            If ObjDataAdp.Rows.Count > 0 Then
                If IsDBNull(ObjDataAdp.Rows(0).Item("YearFrom")) = False Then
                    CurryFrom = CDate(ObjDataAdp.Rows(0).Item("YearFrom"))
                    ' Only the calendar years of YearFrom and YearTo are compared. A financial
                    ' year that spans two calendar years therefore accepts a date in either year,
                    ' whatever its month.
                    ddd = CurryFrom : CurryFrom = ddd.Year
                End If
                If IsDBNull(ObjDataAdp.Rows(0).Item("YearTo")) = False Then
                    CurryTo = CDate(ObjDataAdp.Rows(0).Item("YearTo"))
                    ddd = CurryTo : CurryTo = ddd.Year
                End If
                ' Characters 7 to 10 of a dd/MM/yyyy mask hold the year.
                fldval = Mid$(DateTimeMaskedTextBox.Text, 7, 4)
                If fldval >= CurryFrom And fldval <= CurryTo Then
                Else
                    MsgBox("Please Enter Valid Year(Between " & CurryFrom & "-" & CurryTo & ").", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    KbValidateDateTime = False
                    Exit Function
                End If
            End If
        ElseIf DateTimeMaskedTextBox.Mask = "##:## >??" Or DateTimeMaskedTextBox.Mask = "##:##:## >??" Then
            ' Val turns an unfilled part into 0 instead of raising an error. Any hour below 13
            ' passes, including 00.
            fldval = Val(Left$(DateTimeMaskedTextBox.Text, 2))
            If fldval < 13 Then
            Else
                MsgBox("Please Enter Valid Hour(Between 1-12).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                KbValidateDateTime = False
                Exit Function
            End If
            fldval = Val(Mid$(DateTimeMaskedTextBox.Text, 4, 2))
            If fldval >= 0 And fldval < 60 Then
            Else
                MsgBox("Please Enter Valid Minute(Between 0-59).", vbInformation)
                DateTimeMaskedTextBox.Focus()
                KbValidateDateTime = False
                Exit Function
            End If
            If DateTimeMaskedTextBox.Mask = "##:## >??" Then
                ' In "##:## >??" the time takes characters 1 to 5 and a space comes at 6, so the
                ' meridian is at 7 to 8. The ">" mask character upper-cases input, so typed "am"
                ' reads as "AM".
                DateTimeStr = Trim(Mid$(DateTimeMaskedTextBox.Text, 7, 2))
                If DateTimeStr = "AM" Or DateTimeStr = "PM" Then
                Else
                    MsgBox("Please Enter Valid Meridian(AM or PM).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    ' This is the last check for this mask, so execution simply reaches the return
                    ' with False set.
                    KbValidateDateTime = False
                End If
            ElseIf DateTimeMaskedTextBox.Mask = "##:##:## >??" Then
                fldval = Val(Mid$(DateTimeMaskedTextBox.Text, 7, 2))
                If fldval >= 0 And fldval < 60 Then
                Else
                    MsgBox("Please Enter Valid Second(Between 0-59).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    KbValidateDateTime = False
                    Exit Function
                End If
                ' With seconds, the time takes characters 1 to 8 and the meridian moves to 10 to
                ' 11.
                DateTimeStr = Trim(Mid$(DateTimeMaskedTextBox.Text, 10, 2))
                If DateTimeStr = "AM" Or DateTimeStr = "PM" Then
                Else
                    MsgBox("Please Enter Valid Meridian(AM or PM).", vbInformation)
                    DateTimeMaskedTextBox.Focus()
                    KbValidateDateTime = False
                End If
            End If
        End If
        Return KbValidateDateTime
    End Function

    ''' <summary>
    ''' Returns True when the text in Value2Compare already exists in TableName.FieldName, after a
    ''' message that clears and refocuses the box. It returns False when the value is unique. An
    ''' empty box, or a button captioned "&amp;Modify", skips the check and returns False, because
    ''' Nothing assigned to a Boolean is False.
    ''' </summary>
    Public Function KbCompareRecordIsUniqueOrNotInTable(ByVal FieldTitle As String, ByVal Value2Compare As TextBox, ByVal FieldName As String, ByVal TableName As String, ByVal AcceptModifyBtn As Button) As Boolean
        On Error Resume Next
        KbCompareRecordIsUniqueOrNotInTable = Nothing
        Dim ObjDataAdp As New DataTable
        Dim Query As String = String.Empty
        If Value2Compare.Text = "" Then Exit Function
        If AcceptModifyBtn.Text = "&Modify" Then Exit Function
        KbCompareRecordIsUniqueOrNotInTable = False
        ' For example, FieldName Pname, TableName Party and text O'Neil give "Select Party.Pname
        ' From Party Where Party.Pname = 'O''Neil'". KE_as_TableDataListInDataTable upper-cases
        ' the whole query, the quoted value included.
        Query = "Select " & TableName & "." & Trim(FieldName) & " From " & Trim(TableName) & " Where " & TableName & "." & Trim(FieldName) & " = '" & Replace(Trim(Value2Compare.Text), "'", "''") & "'"
        ObjDataAdp.Clear()
        ObjDataAdp.Dispose()
        ObjDataAdp = New DataTable
        ObjDataAdp = KE_as_TableDataListInDataTable(Query, G_con1)
        If ObjDataAdp.Rows.Count > 0 Then
            MsgBox("Please Enter Unique " & Trim(FieldTitle) & "." & Chr(13) & Trim(FieldTitle) & " : '" & Value2Compare.Text & "' Already Exist.", vbInformation)
            Value2Compare.Text = ""
            Value2Compare.Focus()
            Return True
        Else
            Return KbCompareRecordIsUniqueOrNotInTable
        End If
    End Function

    ''' <summary>
    ''' When the key is Backspace, Enter or Tab, replaces KeyChar so the grid search does not see
    ''' it. The function sets no result, so it returns 0.
    ''' </summary>
    Public Function JK_KeyValidateForSearch(ByVal Intkeyvalue As KeyPressEventArgs) As Integer
        On Error Resume Next
        Dim Num As Object = Asc(Intkeyvalue.KeyChar)
        Dim Str As String = String.Empty
        Str = Chr(Keys.Back) & Chr(Keys.Enter) & Chr(Keys.Tab)
        If InStr(Str, Intkeyvalue.KeyChar) > 0 Then
            Intkeyvalue.KeyChar = ""
        End If
    End Function

    ''' <summary>
    ''' Returns a copy of the rows whose column value, turned into text, starts with searchval
    ''' ignoring case. For example searchval " ab " on pname builds
    ''' "convert([pname],'System.String') like 'ab%'", which matches "Abc". The result is a schema
    ''' clone named FltrTable, empty when nothing matches.
    ''' </summary>
    Public Function JK_SearchInGrid(ByVal dt As DataTable, ByVal searchval As String, ByVal colname As String) As DataTable
        On Error Resume Next
        Dim Sort As String = colname + " ASC"
        Dim fldfilter As String = String.Empty
        Dim FilteredDt As New DataTable
        fldfilter = "convert([" & colname & "],'System.String') like '" & EscapeLikeFilterValue(LTrim(RTrim(searchval))) & "%'"
        FilteredDt = dt.Clone
        FilteredDt.TableName = "FltrTable"
        ' This makes the match ignore case, and the setting stays on the caller's table after the
        ' call.
        dt.CaseSensitive = False
        Dim foundRows() As DataRow = dt.Select(fldfilter, "", DataViewRowState.CurrentRows)
        If Val(foundRows.Length) > 0 Then
            For Each dr As DataRow In foundRows
                FilteredDt.ImportRow(dr)
            Next
        End If
        Return FilteredDt
    End Function

    ''' <summary>
    ''' Prepares text for a DataTable LIKE literal. [, ], * and % are each wrapped in brackets so
    ''' they match literally, and a quote is doubled. For example 50%'s becomes 50[%]''s. Nothing
    ''' gives an empty string.
    ''' </summary>
    Private Function EscapeLikeFilterValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        If value Is Nothing Then Return String.Empty
        For Each c As Char In value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Returns True when the box holds only its blank mask. It clears the mask and text, applies
    ''' the time mask (P_Type 1) or the date mask (any other value), reads how an empty box looks,
    ''' then puts the saved text back and compares. The box keeps the mask applied here afterwards,
    ''' whatever mask it had before.
    ''' </summary>
    Public Function Sk_IsNullMskDate(ByVal P_Msk As MaskedTextBox, Optional ByVal P_Type As Long = 0) As Boolean
        On Error Resume Next

        Sk_IsNullMskDate = False
        If P_Type = 1 Then
            Dim Tmd1 As Object = P_Msk.Text

            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##:## >??"

            Dim Tmd2 As Object = P_Msk.Text
            P_Msk.Text = Tmd1
            If Tmd1 = Tmd2 Then
                Sk_IsNullMskDate = True
            End If
        Else
            Dim Tmd1 As Object = P_Msk.Text

            P_Msk.Mask = ""
            P_Msk.Text = ""
            P_Msk.Mask = "##/##/####"

            Dim Tmd2 As Object = P_Msk.Text
            P_Msk.Text = Tmd1
            If Tmd1 = Tmd2 Then
                Sk_IsNullMskDate = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs a SELECT after upper-casing all of it, string literals included, and returns the filled
    ''' table. On an error the table comes back empty or partly filled. When the connection is
    ''' Nothing, a local one is built from ADOStrcnn. The parameter is ByVal, so the caller's
    ''' variable, such as the module's G_con1, stays Nothing.
    ''' </summary>
    Public Function KE_as_TableDataListInDataTable(ByVal Query As String, ByVal G_con1 As OleDbConnection) As DataTable
        On Error Resume Next
        If G_con1 Is Nothing Then
            G_con1 = New OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        Dim adpList As New OleDbDataAdapter
        Dim dtList As New DataTable
        ' A DataAdapter opens a closed connection for Fill and closes it again, so callers may
        ' pass an unopened connection here.
        adpList = New OleDbDataAdapter(UCase(Query), G_con1)
        adpList.Fill(dtList)
        adpList.Dispose()
        Return dtList
    End Function

    ''' <summary>
    ''' Runs an upper-cased command on the given connection. Unlike Fill, ExecuteNonQuery needs the
    ''' connection already open. The same success text comes back whether or not the command ran,
    ''' because errors are passed over.
    ''' </summary>
    Public Function KE_ExecuteNonQuery(ByVal query As String, ByVal G_con1 As OleDbConnection)
        On Error Resume Next
        Dim adp1 As Object
        Dim Msg As String = String.Empty
        adp1 = New OleDbCommand(UCase(query), G_con1)
        adp1.ExecuteNonQuery()
        Msg = "Record Added Successfully"
        Return Msg
    End Function

    ''' <summary>
    ''' Checks a date box. A blank mask passes; text that is not a date gives a message and False.
    ''' With P_Type 1 the date must also lie between the first Company row's YearFrom and YearTo
    ''' inclusive, and those bounds are stored in cdt1 and cdt2. Calling Sk_IsNullMskDate with its
    ''' default type resets the box's mask to ##/##/####.
    ''' </summary>
    Public Function Sk_MskDateValidate_SQL(ByVal MaskDateBox As MaskedTextBox, ByVal asCon As OleDb.OleDbConnection, Optional ByVal P_Type As Long = 0) As Boolean
        On Error Resume Next

        Dim TT As Boolean = True
        If Sk_IsNullMskDate(MaskDateBox) = False Then
            If Not IsDate(MaskDateBox.Text) Then
                MsgBox("Not a valid date!", vbInformation)
                Return False
            End If
            If P_Type = 1 Then
                Dim dt1 As New DataTable
                Dim s As String = String.Empty
                Dim mC As Object
                s = "Select * From Company"
                dt1 = KE_as_TableDataListInDataTable(s, asCon)
                mC = dt1.Rows.Count
                If mC > 0 Then
                    cdt1 = CDate(dt1.Rows(0).Item("YearFrom"))
                    cdt2 = CDate(dt1.Rows(0).Item("YearTo"))
                    If CDate(MaskDateBox.Text) < cdt1 Or CDate(MaskDateBox.Text) > cdt2 Then
                        MsgBox("Invalid Date Range!" & Chr(13) & _
                        "Date is not in Financial Date range!")
                        Return False
                    End If
                End If
            End If
        End If
        ' Every path that gets past the checks returns True.
        TT = True
        Return TT

    End Function

    ''' <summary>
    ''' Returns the next serial number for column Fd1 of table Tbl and reserves it by inserting a
    ''' row keyed Tbl &amp; number into table XXX. It first looks for an unused number in a gap: by
    ''' day when DFd and a date are given, otherwise among the newest values. With no gap it uses
    ''' max+1. For example, with Tbl SALE and a max of 41, it inserts SALE42 with No 42, Name SALE
    ''' and the computer name in CL, then returns 42.
    ''' </summary>
    Public Function SK_NewMultiIntSNo_SQL(ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As OleDbConnection, Optional ByVal P_Date As String = "", Optional ByVal DFd As String = "") As Object
        On Error Resume Next

        Dim No As Integer = 0
        Dim CmdX As New OleDbCommand
        Dim XSno As String = String.Empty
        Dim CompName As String = String.Empty
        Dim nb As Long
        ' The computer name goes into XXX.CL, so each reservation records the station that made
        ' it.
        CompName = SystemInformation.ComputerName()

        Dim Da As New OleDbDataAdapter
        Dim Tb As New DataTable

        Dim Mn1 As Date
        Dim Mn As Long
        Dim MX1 As Long
        Dim XSno1 As Long

        If LTrim(RTrim(DFd)) <> "" Then
            If IsDate(P_Date) Then
                P_query = "Select Max(" & DFd & ") as Sdate From " & Tbl & ""
                Da = New OleDbDataAdapter
                Da = New OleDbDataAdapter(P_query, P_Cnn)
                Tb = New DataTable
                Tb.Clear()
                Da.Fill(Tb)
                Da.Dispose()

                ' Mn1 is set only when the table has a maximum date. Otherwise it keeps the
                ' default Date, which IsDate accepts but which is never later than P_Date.
                If Tb.Rows(0).Item("Sdate").ToString <> "" Then Mn1 = CDate(Format(Tb.Rows(0).Item("Sdate"), "dd/MM/yyyy"))
                If IsDate(Mn1) Then
                    ' The gap search runs on the later of the requested date and the latest stored
                    ' date.
                    If Mn1 > CDate(P_Date) Then P_Date = CDate(Mn1)
                End If
                If MX1 = 0 Then MX1 = SK_MissingIntSno_SQL(P_Date, DFd, Fd1, Tbl, P_Cnn)

            End If
        Else
            ' asGetMissingNumbers returns an empty string when it finds no gap, and Val of that is
            ' 0.
            If MX1 = 0 Then MX1 = Val(asGetMissingNumbers(Fd1, Tbl, P_Cnn))
        End If

        ' MX1 is still 0 only when no gap was found, so the next number is max+1.
        If MX1 = 0 Then
            P_query = "Select max(cast(" & Fd1 & " as int)) as sv From " & Tbl & " "
            Da = New OleDbDataAdapter
            Da = New OleDbDataAdapter(P_query, P_Cnn)
            Tb = New DataTable
            Tb.Clear()
            Da.Fill(Tb)
            Da.Dispose()
            ' For an empty table the maximum is null, MX1 stays 0, and the first number handed out
            ' is 1.
            If Tb.Rows.Count <> 0 Then
                If IsDBNull(Tb.Rows(0).Item(0)) = False Then
                    MX1 = Tb.Rows(0).Item(0)
                End If
            Else
                MX1 = 0
            End If

            MX1 = MX1 + 1
            ' XSno1 = 1 records that MX1 came from max+1. After a collision the code then probes
            ' upward instead of recomputing the maximum.
            XSno1 = 1
        End If

        XSno = Tbl & MX1
        P_query = "Select * from XXX Where Sno = '" & XSno & "'"
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb = New DataTable
        Tb.Clear()
        Da.Fill(Tb)
        Da.Dispose()
        Mn = Tb.Rows.Count
        ' A reservation is attempted only when XXX has no row for this key. Otherwise control
        ' falls through to L0 to pick another number.
        If Mn = 0 Then
            Dim r1 As DataRow
            r1 = Tb.NewRow
            Tb.Rows.Add(r1)
            Tb.Rows(0).Item("sno") = XSno
            Tb.Rows(0).Item("No") = MX1
            Tb.Rows(0).Item("Name") = Tbl
            Tb.Rows(0).Item("CL") = CompName
            If SK_StrSnoExist_SQL(XSno, "Sno", "XXX", P_Cnn) = False Then
                ' From here a failing insert, such as another station reserving the same key
                ' first, jumps to L1 instead of being passed over.
                On Error GoTo L1

                CmdX.CommandText = "INSERT INTO XXX (sno,No,Name,CL)VALUES('" & XSno & "','" & MX1 & "','" & Tbl & "','" & CompName & "' )"
                CmdX.CommandType = CommandType.Text
                CmdX.Connection = P_Cnn
                CmdX.ExecuteNonQuery()
                CmdX.Dispose()
                Return MX1
            End If
        Else

        End If
' Reached when the candidate is already reserved. A candidate that came from a gap search (XSno1 =
' 0) is replaced by max+1. A candidate from max+1 is raised by one until Tbl & number has no XXX
' row; nb only acts as a flag, so the probe has no fixed limit.
L0:
        If XSno1 = 0 Then

            P_query = "Select max(cast(" & Fd1 & " as int)) as sv From " & Tbl & " "
            Da = New OleDbDataAdapter
            Da = New OleDbDataAdapter(P_query, P_Cnn)
            Tb = New DataTable
            Tb.Clear()
            Da.Fill(Tb)
            Da.Dispose()
            If Tb.Rows.Count <> 0 Then
                MX1 = Tb.Rows(0).Item(0)
            Else
                MX1 = 0
            End If

            MX1 = MX1 + 1
            XSno1 = 1
        Else

            nb = 20
            MX1 = MX1 + 1
            While nb <> 0
                XSno = Tbl & MX1
                If SK_StrSnoExist_SQL(XSno, "Sno", "XXX", P_Cnn) = False Then
                    nb = 0
                Else
                    MX1 = MX1 + 1
                End If
            End While

        End If

        XSno = Tbl & MX1
        P_query = "Select * from XXX Where Sno = '" & XSno & "'"
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb = New DataTable
        Tb.Clear()
        Da.Fill(Tb)
        Da.Dispose()
        Mn = Tb.Rows.Count
        ' Same reserve step as above. If the key was taken again, control returns to L0, and XSno1
        ' is now 1, so the next pass probes upward.
        If Mn = 0 Then
            Dim r1 As DataRow
            r1 = Tb.NewRow
            Tb.Rows.Add(r1)
            Tb.Rows(0).Item("sno") = XSno
            Tb.Rows(0).Item("No") = MX1
            Tb.Rows(0).Item("Name") = Tbl
            Tb.Rows(0).Item("CL") = CompName
            If SK_StrSnoExist_SQL(XSno, "Sno", "XXX", P_Cnn) = False Then
                On Error GoTo L1

                CmdX.CommandText = "INSERT INTO XXX (sno,No,Name,CL)VALUES('" & XSno & "','" & MX1 & "','" & Tbl & "','" & CompName & "' )"
                CmdX.CommandType = CommandType.Text
                CmdX.Connection = P_Cnn
                CmdX.ExecuteNonQuery()
                CmdX.Dispose()
                Return MX1
            End If
            GoTo L0
        Else
            GoTo L0
        End If

        Exit Function

' Handles an insert failure only when Err.Number equals the code tested here; any other error
' leaves the function and returns Nothing. The probe branch starts at the number that just failed,
' and SK_StrSnoExist_SQL moves past it once its XXX row exists.
L1:
        If Err.Number = "-2147217887" Then
            If XSno1 = 0 Then

                P_query = "Select max(cast(" & Fd1 & " as int)) as sv From " & Tbl & " "
                Da = New OleDbDataAdapter
                Da = New OleDbDataAdapter(P_query, P_Cnn)
                Tb = New DataTable
                Tb.Clear()
                Da.Fill(Tb)
                Da.Dispose()
                If Tb.Rows.Count <> 0 Then
                    MX1 = Tb.Rows(0).Item(0)
                Else
                    MX1 = 0
                End If

                MX1 = MX1 + 1
                XSno1 = 1
            Else

                nb = 20
                While nb <> 0
                    XSno = Tbl & MX1
                    If SK_StrSnoExist_SQL(XSno, "Sno", "XXX", P_Cnn) = False Then
                        nb = 0
                    Else
                        MX1 = MX1 + 1
                    End If
                End While

            End If

            XSno = Tbl & MX1
            P_query = "Select * from XXX Where Sno = '" & XSno & "'"
            Da = New OleDbDataAdapter
            Da = New OleDbDataAdapter(P_query, P_Cnn)
            Tb = New DataTable
            Tb.Clear()
            Da.Fill(Tb)
            Da.Dispose()
            Mn = Tb.Rows.Count
            If Mn = 0 Then
                Dim r1 As DataRow
                r1 = Tb.NewRow
                Tb.Rows.Add(r1)
                Tb.Rows(0).Item("sno") = XSno
                Tb.Rows(0).Item("No") = MX1
                Tb.Rows(0).Item("Name") = Tbl
                Tb.Rows(0).Item("CL") = CompName
                If SK_StrSnoExist_SQL(XSno, "Sno", "XXX", P_Cnn) = False Then
                    On Error GoTo L1

                    CmdX.CommandText = "INSERT INTO XXX (sno,No,Name,CL)VALUES('" & XSno & "','" & MX1 & "','" & Tbl & "','" & CompName & "' )"
                    CmdX.CommandType = CommandType.Text
                    CmdX.Connection = P_Cnn
                    CmdX.ExecuteNonQuery()
                    CmdX.Dispose()
                    Return MX1
                End If
                GoTo L0
            Else
                GoTo L0
            End If

        Else
            Exit Function
        End If
        Resume Next

    End Function

    ''' <summary>
    ''' Returns True when any row of Tbl has Fd equal to P_No compared as text, with quotes in P_No
    ''' doubled. If the query fails, for example on a missing table, the fill is skipped and the
    ''' result is False. The SQL is kept in the module-level P_query shared by the SK_ helpers.
    ''' </summary>
    Public Function SK_StrSnoExist_SQL(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As OleDbConnection) As Boolean
        On Error Resume Next
        Dim Da As New OleDbDataAdapter
        Dim Tb As New DataTable
        P_query = "Select *  from " & Tbl & " Where " & Fd & " = '" & Replace(P_No, "'", "''") & "'"
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb = New DataTable
        Tb.Clear()
        Da.Fill(Tb)
        Da.Dispose()
        Dim Mn As Long = Tb.Rows.Count
        If Mn > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns the lowest free number between the minimum and maximum of Fd among Tbl rows dated
    ''' P_Date, or 0 when there is none. The date column is matched after SQL Server CONVERT style
    ''' 103 (dd/mm/yyyy). P_Date is turned into text by the current culture, so it must come out in
    ''' that same form to match.
    ''' </summary>
    Public Function SK_MissingIntSno_SQL(ByVal P_Date As Date, ByVal DFd As String, ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As OleDbConnection) As Long
        On Error GoTo L0

        Dim Da As New OleDbDataAdapter
        Dim Tb, Tb1 As New DataTable
        Dim Mn, Mn1, MQ As Long
        Dim XSno As String = String.Empty

        P_query = "Select Min(cast(" & Fd & " as int)) as sv,Max(cast(" & Fd & " as int)) as sv1 From " & Tbl & " Where convert(nvarchar(10)," & DFd & ",103) = '" & P_Date & "'"
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb = New DataTable
        Tb.Clear()
        Da.Fill(Tb)
        Da.Dispose()
        If Tb.Rows.Count = 0 Then Return 0

        Dim Stf1 As Long = Val(Tb.Rows(0).Item(0).ToString)
        Dim Stt1 As Long = Val(Tb.Rows(0).Item(1).ToString)
        Dim Df, P_Mp, MIR, MTmp, MG, MR As Long
        ' MTmp counts the numbers the range can hold. With a minimum of 5 and a maximum of 9 it is
        ' 5, and finding 5 rows means no number is missing.
        MTmp = Val(Stt1) - Val(Stf1) + 1
        P_query = "Select * From " & Tbl & " Where convert(nvarchar(10)," & DFd & ",103) = '" & P_Date & "' And cast(" & Fd & " as int) Between " & Stf1 & " And " & Stt1 & ""
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb1 = New DataTable
        Tb1.Clear()
        Da.Fill(Tb1)
        Da.Dispose()
        MR = Tb1.Rows.Count
        If Val(MR) = Val(MTmp) Then
            Return 0
        End If


        MIR = Val(LTrim(RTrim(Tbl)) & "%")
        ' MG is the position where the digits begin in an XXX key. For Tbl SALE it is 5, so
        ' "SALE42" yields "42".
        MG = Len(Trim(Tbl))
        MG = MG + 1

' Narrows the range by halving while it holds 5 or more numbers. It counts that day's rows plus
' XXX reservations in the lower part from P_Mp to MQ. If they fill it, the gap lies above and the
' search moves to MQ up to Stt1; otherwise it keeps P_Mp to MQ. For example, 1..20 gives MQ 11,
' then either 11..20 or 1..11.
L1:
        If MTmp < 5 Then
            GoTo P_End
        End If

        P_Mp = Stf1
        ' Assigning to a Long rounds half to even, so a range of 5 gives MQ offset 2 (from 2.5)
        ' and a range of 7 gives 4 (from 3.5).
        MQ = MTmp / 2 : MQ = Val(MQ)
        MQ = Val(Stf1) + Val(MQ)

        MTmp = Val(MQ) - Val(P_Mp) + 1

L2:
        P_query = "Select * From " & Tbl & " Where convert(nvarchar(10)," & DFd & ",103) = '" & P_Date & "' And cast(" & Fd & " as int) Between " & P_Mp & " And " & MQ & ""
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb = New DataTable
        Tb.Clear()
        Da.Fill(Tb)
        Da.Dispose()
        Mn = Tb.Rows.Count

        P_query = "Select * From XXX Where Sno Like '" & MIR & "' And cast(substring(Sno," & MG & ",len(" & MG & "))as nvarchar(10) ) Between " & P_Mp & " And " & MQ & ""
        Da = New OleDbDataAdapter
        Da = New OleDbDataAdapter(P_query, P_Cnn)
        Tb1 = New DataTable
        Tb1.Clear()
        Da.Fill(Tb1)
        Da.Dispose()
        Mn1 = Tb1.Rows.Count
        MR = Val(Mn) + Val(Mn1)

        If Val(MR) = Val(MTmp) Then
            ' The upper part starts at MQ, which the lower part also counted, so the two parts
            ' overlap by one number.
            Stf1 = MQ : MTmp = Val(Stt1) - Val(Stf1) + 1 : GoTo L1
        Else
            Stf1 = P_Mp : Stt1 = MQ : MTmp = Val(Stt1) - Val(Stf1) + 1 : GoTo L1
        End If

' With fewer than 5 numbers left, each one is tested in turn. A number is free only when no Tbl
' row has it, on any date, and no XXX key Tbl & number exists.
P_End:

        While Val(Stf1) <= Val(Stt1)
            XSno = Tbl & Stf1

            Df = 0
            Dim FDf As Long = 0
            P_query = "Select * From " & Tbl & " Where cast(" & Fd & " as int)= '" & Stf1 & "'"
            Da = New OleDbDataAdapter
            Da = New OleDbDataAdapter(P_query, P_Cnn)
            Tb = New DataTable
            Tb.Clear()
            Da.Fill(Tb)
            Da.Dispose()
            Df = Tb.Rows.Count

            P_query = "Select * From XXX Where Sno = '" & XSno & "'"
            Da = New OleDbDataAdapter
            Da = New OleDbDataAdapter(P_query, P_Cnn)
            Tb1 = New DataTable
            Tb1.Clear()
            Da.Fill(Tb1)
            Da.Dispose()
            FDf = Tb1.Rows.Count

            If Df = 0 And FDf = 0 Then
                Return Stf1
            End If
            Stf1 = Stf1 + 1
        End While

P_Exit:

        ' If the scan finds nothing free, the function ends with its default of 0, which callers
        ' treat as no gap found.
        Exit Function

' Shows the error text, then resumes at the statement after the one that failed.
L0:
        MsgBox(Err.Description)
        Resume Next

    End Function

    ''' <summary>
    ''' Reads the 200 highest integer values of the field, sorts them ascending, and returns one
    ''' more than the first value followed by a jump of more than 1. For example …37, 38, 40, 41
    ''' gives "39". It returns an empty string when there is no gap or no row, and gaps below the
    ''' 200th-highest value are not seen.
    ''' </summary>
    Public Function asGetMissingNumbers(ByVal asFieldName As String, ByVal asTableName As String, ByVal asCon As OleDbConnection) As String
        On Error Resume Next
        Dim newNumber As String = String.Empty
        Dim sql As String = String.Empty
        sql = "Select top 200 cast(" & asFieldName & " as int) as nos from " & asTableName & _
                            " order by cast(" & asFieldName & " as int) desc"
        Dim dt5 As New DataTable, da5 As OleDb.OleDbDataAdapter
        da5 = New OleDb.OleDbDataAdapter(sql, asCon)
        da5.Fill(dt5)
        da5.Dispose()

        If dt5.Rows.Count > 0 Then
            Dim dv5 As DataView = dt5.DefaultView
            dv5.Sort = " nos asc"
            Dim st As Long = 0, cur As Long = 0
            st = dv5(0)("nos")
            Dim i As Integer
            For i = 1 To dv5.Count - 1
                cur = dv5(i)("nos")
                If (cur - st) > 1 Then
                    newNumber = (st + 1).ToString
                    Exit For
                End If
                st = cur
            Next
        End If
        dt5.Dispose()
        Return newNumber
    End Function

    ''' <summary>
    ''' Entry point that fills or refreshes a caller's list table. For PARTY it first applies
    ''' pending PartyNewRows to the caller's table and to PartyTableAll, removing the pcode row and
    ''' re-importing it for ADD and MOD, or only removing it for DEL. It then returns at once when
    ''' both tables already have rows, and otherwise loads through KbPartyThreadTsk. PRODUCT goes to
    ''' JKProductThreadTsk, and any other name to KbPartyThreadTsk with defaults.
    ''' </summary>
    Public Function KbCreateDataTableForAllQueries(Optional ByRef dttable As DataTable = Nothing, Optional ByVal ActionName As String = "", Optional ByVal mySql As String = "", Optional ByVal AcType As Integer = 1, Optional ByVal colList As String = "", Optional ByVal Supp As Integer = 0, Optional ByVal dtTmpPrd As DataTable = Nothing, Optional ByVal fltrCriteria As String = "")
        On Error Resume Next
        G_con1 = New OleDbConnection
        G_con1.ConnectionString = ADOStrcnn

        If ActionName.ToUpper = "PARTY" Then
            If PartyNewRows.Rows.Count > 0 Then
                If dttable.Rows.Count > 0 Then
                    Dim Drw() As DataRow
                    Dim dv As DataView = New DataView
                    Dim DtTb As DataTable = New DataTable
                    Dim spltcolLt() As String
                    Dim cLstr As String = String.Empty
                    ' When a custom column list is known, pending rows are filtered to AcType and
                    ' projected, as distinct rows, to those columns plus Activity. The RowFilter
                    ' stays set on PartyNewRows' DefaultView.
                    If partyCustQuery <> "" Then
                        cLstr = partyCustQuery & ",Activity"
                        spltcolLt = Split(cLstr, ",")
                        dv = PartyNewRows.DefaultView
                        dv.RowFilter = "accounttype =" & AcType
                        DtTb = dv.ToTable(True, spltcolLt)
                    Else
                        DtTb = PartyNewRows
                    End If
                    For Each r As DataRow In DtTb.Rows
                        ' When the projection dropped accounttype, the view filter above has
                        ' already limited the account type. Otherwise rows of other account types
                        ' are skipped here.
                        If DtTb.Columns.Contains("accounttype") Then
                            If r("accounttype") <> AcType Then
                                Continue For
                            End If
                        End If
                        If r("Activity").ToString.ToUpper = "ADD" Then
                            Drw = dttable.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then Drw(0).Delete()
                            ' ImportRow copies values only into columns whose names exist in the
                            ' target table, so a projected caller table takes just its own
                            ' columns.
                            dttable.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "MOD" Then
                            Drw = dttable.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                ' AcceptChanges removes the deleted row for good and commits every
                                ' other pending change in the table, so later Select and count
                                ' calls see the final rows.
                                dttable.AcceptChanges()
                            End If
                            dttable.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "DEL" Then
                            Drw = dttable.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                dttable.AcceptChanges()
                            End If
                        End If
                    Next
                    ' PartyTableAll gets every pending row whatever its account type, since it
                    ' holds all parties.
                    For Each r As DataRow In PartyNewRows.Rows
                        If r("Activity").ToString.ToUpper = "ADD" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then Drw(0).Delete()
                            PartyTableAll.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "MOD" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                PartyTableAll.AcceptChanges()
                            End If
                            PartyTableAll.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "DEL" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                PartyTableAll.AcceptChanges()
                            End If
                        End If
                    Next
                    ' The pending rows and the company's CompActParty marker are cleared only on
                    ' this path. When the caller's table was empty, the rows stay pending for a
                    ' later call.
                    PartyNewRows.Rows.Clear()
                    clearCompActTable("CompActParty")
                ElseIf PartyTableAll.Rows.Count > 0 Then
                    Dim Drw() As DataRow
                    For Each r As DataRow In PartyNewRows.Rows
                        If r("Activity").ToString.ToUpper = "ADD" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then Drw(0).Delete()
                            PartyTableAll.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "MOD" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                PartyTableAll.AcceptChanges()
                            End If
                            PartyTableAll.ImportRow(r)
                        ElseIf r("Activity").ToString.ToUpper = "DEL" Then
                            Drw = PartyTableAll.Select("pcode=" & r("pcode"))
                            If Drw.Length > 0 Then
                                Drw(0).Delete()
                                PartyTableAll.AcceptChanges()
                            End If
                        End If
                    Next
                End If
            End If
            ' Both caches are populated, so the database is not queried again.
            If dttable.Rows.Count > 0 Then
                If PartyTableAll.Rows.Count > 0 Then
                    Return "DataTable Successfully Created"
                End If
            End If

            KbPartyThreadTsk(dttable, mySql, AcType, colList, Supp)
        ElseIf ActionName.ToUpper = "PRODUCT" Then
            JKProductThreadTsk(dttable, mySql, dtTmpPrd)
        Else
            KbPartyThreadTsk()
        End If

        Return "DataTable Successfully Created"
    End Function

    ''' <summary>
    ''' Builds party data. If colList is given and PartyTableAll is loaded, it returns its account
    ''' type 1 rows projected to those columns. Otherwise it fills dttable from mySql or a built
    ''' query, adding supplier=-1 when Supp is -1. Unless already cached, it then loads
    ''' PartyTableAll with every Continue party and derives Party as the AcType rows sorted by name,
    ''' minus twelve columns.
    ''' </summary>
    Public Sub KbPartyThreadTsk(Optional ByRef dttable As DataTable = Nothing, Optional ByVal mySql As String = "", Optional ByVal AcType As Integer = 1, Optional ByVal colList As String = "", Optional ByVal Supp As Integer = 0)
        On Error Resume Next
        If mySql Is Nothing Then mySql = String.Empty
        If PartyTableAll Is Nothing Then
            PartyTableAll = New DataTable
        End If

        If Party Is Nothing Then
            Party = New DataTable
        End If

        Dim Query, Fields As String
        Query = String.Empty
        Fields = String.Empty
        Dim dt As New DataTable("PARTY")
        Dim dv As DataView

        ' A caller with no rows forces PartyTableAll to reload further down.
        If dttable Is Nothing OrElse dttable.Rows.Count = 0 Then
            PartyTableAll.Clear()
        End If

        If colList <> "" Then
            ' Table prefixes and brackets are stripped, so names match the plain column names of
            ' PartyTableAll. The list is remembered in partyCustQuery.
            colList = colList.ToUpper.Replace("PARTY.", "")
            colList = colList.ToUpper.Replace("STATEMASTER.", "")
            colList = colList.ToUpper.Replace("GROUPACCOUNT.", "")
            colList = colList.ToUpper.Replace("SMPARTY.", "")
            colList = colList.ToUpper.Replace("DISTRICT.", "")
            colList = colList.Replace("[", "")
            colList = colList.Replace("]", "")
            Dim callFields() As String = colList.Split(",")
            partyCustQuery = colList

            For j As Integer = 0 To callFields.Length - 1
                callFields(j) = callFields(j).Trim
            Next
            For Each CallF As String In callFields
                dt.Columns.Add(CallF.Trim)
            Next

            Dim dvX As New DataView
            If PartyTableAll.Rows.Count > 0 Then
                dvX = PartyTableAll.DefaultView
                dvX.RowFilter = "Accounttype = 1"
                dt = dvX.ToTable(False, callFields)
                ' When no account type 1 rows are found, the code falls through to load from the
                ' database instead.
                If dt.Rows.Count = 0 Then GoTo pmsNext
                If dttable IsNot Nothing Then
                    dttable = dt
                    Exit Sub
                End If
            End If
        End If

pmsNext:
        Fields = " statemaster.statename AS State "

        Query = "Select Party.Pcode , Party.Pname, Party.city,Party.dlno, Party.Address1 ,  Party.Address2 , " & _
                "Party.Address3, District.Districtname ,statemaster.statename  ,Party.Pincode ,Party.bstno ,Party.cstno ,Party.prefby ,  " & _
                "Party.Phone1 ,Party.Phone2 , Party.Phone3 ,Party.faxno ,Party.email , groupaccount.groupname ,  Party.contactperson , PARTY.STATECODE,  " & _
                " PARTY.billingon, party.placeofdelivery, party.gstintype,party.less,party.transport,  party.creditdays, party.creditlimit, party.status, party.msrno," & _
                "party.accounttype,party.dropening, party.cropening,  party.partydistrict, party.validupto1,party.dlno2, party.FoodLicenceNo, " & _
                "party.dl2valid,party.FoodLicenseExpDate, party.validupto2,party.bname,party.state,party.prodRateYesNo,party.defaultcashcredit,PARTY.StaffPerson " & _
                " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                " LEFT JOIN District ON Party.partydistrict = District.districtno) " & _
                " LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode " & _
                " where status ='Continue' Order By Party.Pname"


        If Supp = -1 Then
            ' IsNot compares string references. The default "" literal is the same interned
            ' instance as String.Empty, so an omitted mySql counts as empty and the built query is
            ' used.
            If mySql IsNot String.Empty And dttable IsNot Nothing Then
                dttable = KE_as_TableDataListInDataTable(mySql, G_con1)
            Else
                If dttable IsNot Nothing Then
                    mySql = "Select Party.Pcode , Party.Pname, Party.city,Party.dlno, Party.Address1 ,  Party.Address2 , " & _
                "District.Districtname ,statemaster.statename  ,Party.Pincode ,Party.bstno ,Party.cstno ,Party.prefby ,  " & _
                "Party.Phone1 ,Party.Phone2 , Party.Phone3 ,Party.faxno ,Party.email , groupaccount.groupname ,  Party.contactperson , PARTY.STATECODE,PARTY.StaffPerson  " & _
                " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                " LEFT JOIN District ON Party.partydistrict = District.districtno) " & _
                " LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode " & _
                " where accounttype = " & AcType & " And status ='Continue' And supplier=-1 Order By Party.Pname"
                    dttable = KE_as_TableDataListInDataTable(mySql, G_con1)
                End If
            End If
        Else
            If mySql IsNot String.Empty And dttable IsNot Nothing Then
                dttable = KE_as_TableDataListInDataTable(mySql, G_con1)
            Else
                If dttable IsNot Nothing Then
                    mySql = "Select Party.Pcode , Party.Pname, Party.city,Party.dlno, Party.Address1 ,  Party.Address2 , " & _
                "District.Districtname ,statemaster.statename  ,Party.Pincode ,Party.bstno ,Party.cstno ,Party.prefby ,  " & _
                "Party.Phone1 ,Party.Phone2 , Party.Phone3 ,Party.faxno ,Party.email , groupaccount.groupname ,  Party.contactperson , PARTY.STATECODE,PARTY.StaffPerson   " & _
                " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                " LEFT JOIN District ON Party.partydistrict = District.districtno) " & _
                " LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode " & _
                " where accounttype = " & AcType & " And status ='Continue' Order By Party.Pname"
                    dttable = KE_as_TableDataListInDataTable(mySql, G_con1)
                End If
            End If
        End If

        ' When Party has as many rows as the freshly loaded dttable and PartyTableAll is loaded,
        ' the caches are left as they are.
        If dttable IsNot Nothing Then
            If Not Party Is Nothing Then
                If Party.Rows.Count = dttable.Rows.Count Then
                    If PartyTableAll.Rows.Count > 0 Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Once loaded, PartyTableAll is kept until the clear above empties it.
        If PartyTableAll.Rows.Count > 0 Then
            Exit Sub
        End If

        PartyTableAll = KE_as_TableDataListInDataTable(Query, G_con1)
        PartyTableAll.TableName = "PARTY"

        If Party Is Nothing Then
            Party = New DataTable
        Else
            Party.Clear()
        End If

        Party = New DataTable

        dv = PartyTableAll.DefaultView
        ' This filter and sort stay set on PartyTableAll.DefaultView after the copy is made.
        dv.RowFilter = "accounttype=" & AcType
        dv.Sort = "pname asc"
        Party = dv.ToTable()
        Party.Columns.Remove("creditlimit")
        Party.Columns.Remove("creditdays")
        Party.Columns.Remove("transport")
        Party.Columns.Remove("less")
        Party.Columns.Remove("placeofdelivery")
        Party.Columns.Remove("billingon")
        Party.Columns.Remove("gstintype")
        Party.Columns.Remove("ADDRESS3")
        Party.Columns.Remove("STATUS")
        Party.Columns.Remove("msrno")
        Party.Columns.Remove("accounttype")
        Party.Columns.Remove("FoodLicenseExpDate")

    End Sub


    ''' <summary>
    ''' Fills the caller's product table. It returns early when the caller's table and the Product
    ''' cache have the same nonzero count, there is no filter, and HasPendingProductActivity finds
    ''' nothing pending. Product is loaded only when empty. With mySql given and a column list from
    ''' dtTmpPrd, the result is taken from the filtered Product view instead of the database.
    ''' </summary>
    Public Sub JKProductThreadTsk(Optional ByRef dttable As DataTable = Nothing, Optional ByVal mySql As String = "", Optional ByVal dtTmpPrd As DataTable = Nothing, Optional ByVal fltrCriteria As String = "")
        On Error Resume Next
        Dim Query As String = String.Empty
        If dttable IsNot Nothing And Product IsNot Nothing Then
            If dttable.Rows.Count > 0 And Product.Rows.Count > 0 Then
                If Product.Rows.Count = dttable.Rows.Count And fltrCriteria.Trim = "" Then
                    If HasPendingProductActivity() = False Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        Query = "SELECT a.pno1,a.pname,a.pno,LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING, " & _
                " b.pname as companyname,a.groupname,a.purchasetax as ptax, a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack, " & _
                " a.rack,a.tintax,a.touttax,a.ProdPack,a.company,a.[unit], a.weight,a.nodiscount,a.[minimum],a.PrdBlock," & _
                "iif(a.gstProdCategory = 1 , " & _
                " 'GST APPLICABLE' ,iif(a.gstProdCategory = 2,'NIL RATED',iif(a.gstProdCategory = 3,'EXEMPTED',iif(a.gstProdCategory = 4,'NONE GST','ZERO RATED')))) as productCategory," & _
                "a.[maximum],a.[Cspoint],a.ScheduleH " & _
                " FROM ((product as a left join party as b on a.company =b.pcode) " & _
                "  left join [unit] as u on a.[unit]=u.unitno) "

        If Product Is Nothing OrElse Product.Rows.Count = 0 Then
            Product = New DataTable
            Product.TableName = "Product"

            Product = KE_as_TableDataListInDataTable(Query, G_con1)
        End If

        Dim fldNmArr() As String
        Dim dv As New DataView()

        If dtTmpPrd IsNot Nothing Then
            If dtTmpPrd.Columns.Count > 0 Then
                dtTmpPrd.TableName = "PRD"
                ' ReDim to Columns.Count makes one slot more than there are columns. The extra
                ' last slot is set to ScheduleH, so 3 columns give 4 names ending in ScheduleH.
                ReDim fldNmArr(dtTmpPrd.Columns.Count)
                For i As Integer = 0 To dtTmpPrd.Columns.Count - 1
                    fldNmArr(i) = dtTmpPrd.Columns.Item(i).ColumnName
                Next
                If fldNmArr.Length > 0 Then
                    fldNmArr(fldNmArr.Length - 1) = "ScheduleH"
                End If
            End If
        End If

        ' An omitted mySql is the interned empty string, so this reference test is true and the
        ' full product query is run into dttable.
        If mySql Is String.Empty And dttable IsNot Nothing Then
            Query = "SELECT a.pno1,a.pname,a.pno,LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING, " & _
                " b.pname as companyname,a.groupname,a.purchasetax as ptax, a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack, " & _
                " a.rack,a.tintax,a.touttax,a.ProdPack,a.company,a.[unit], a.weight,a.nodiscount,a.[minimum],a.PrdBlock," & _
                "iif(a.gstProdCategory = 1 , " & _
                " 'GST APPLICABLE' ,iif(a.gstProdCategory = 2,'NIL RATED',iif(a.gstProdCategory = 3,'EXEMPTED',iif(a.gstProdCategory = 4,'NONE GST','ZERO RATED')))) as productCategory," & _
                "a.[maximum],a.[Cspoint],a.ScheduleH" & _
                " FROM ((product as a left join party as b on a.company =b.pcode) " & _
                "  left join [unit] as u on a.[unit]=u.unitno) "
            dttable = KE_as_TableDataListInDataTable(Query, G_con1)
        ElseIf mySql IsNot String.Empty And dttable IsNot Nothing Then
            Query = mySql
            ' fldNmArr is Nothing when dtTmpPrd is absent or has no columns, so the database path
            ' below is taken.
            If Product.Rows.Count > 0 And fldNmArr IsNot Nothing Then
                dv = Product.DefaultView
                dttable = New DataTable
                dttable = dtTmpPrd.Clone
                If fltrCriteria <> "" Then
                    dv.RowFilter = fltrCriteria
                End If
                dttable = dv.ToTable(False, fldNmArr)
                ' Clears the filter again, as it was set on Product's shared DefaultView.
                Product.DefaultView.RowFilter = Nothing
            Else
                dttable = KE_as_TableDataListInDataTable(Query, G_con1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets ColWidth, ColAlign and ColHeaderText for the Party, Product or DataF2 grid, matching
    ''' the name ignoring case. P_H replaces the headers outright. P_W widths are each
    ''' integer-divided by 15, and P_A codes are mapped as described below. Any other name clears
    ''' all three strings.
    ''' </summary>
    Public Function KbSetColWidthAndColAlign(Optional ByVal TableName As String = "", Optional ByVal P_H As String = "", Optional ByVal P_A As String = "", Optional ByVal P_W As String = "")
        On Error Resume Next
        ColWidth = "" : ColAlign = ""
        Dim Cnt As Integer
        If UCase(TableName) = UCase("Party") Then
            ColWidth = "67,200,100,200,134,134,134,134,100,100,100,134,134,134,134,134,134,134,200,100"
            ColAlign = "16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16"
            ColHeaderText = "PCODE,PARTY NAME,CITY,DL NO, ADDRESS-1, ADDRESS-2,DISTRICT,STATE NAME,PINCODE,GSTIN,CSTNO,PREF BY, PHONE-1, PHONE-2,PHONE-3, FAX, EMAIL, GROUP ACCOUNT, CONTACT PERSON, STATE CODE"
            If P_H <> "" Then
                ColHeaderText = "" : ColHeaderText = P_H
            End If
            If P_W <> "" Then
                ColWidth = ""
                Dim ArrayElement() As String = Split(P_W, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    ' The \ operator divides to a whole number, so "1500,1000" becomes "100,66".
                    If ColWidth = "" Then ColWidth = Val(ArrayElement(Cnt)) \ 15 Else ColWidth = ColWidth & "," & Val(ArrayElement(Cnt)) \ 15
                Next
            End If
            If P_A <> "" Then
                ColAlign = ""
                Dim ArrayElement() As String = Split(P_A, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    ' Alignment codes map 1 to 16, 3 to 32 and 7 to 64, and any other value is
                    ' multiplied by 16. So "1,3,0" becomes "16,32,0", and 2 also gives 32.
                    If ColAlign = "" Then
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = "16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = "32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = "64"
                        Else
                            ColAlign = Val(ArrayElement(Cnt)) * 16
                        End If
                    Else
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = ColAlign & ",16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = ColAlign & ",32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = ColAlign & ",64"
                        Else
                            ColAlign = ColAlign & "," & Val(ArrayElement(Cnt)) * 16
                        End If
                    End If
                Next
            End If
        ElseIf UCase(TableName) = UCase("Product") Then
            ColWidth = "67,233,67,67,134,67,67,67,67,134,67,67,67,67,67,100"
            ColAlign = "16,16,16,16,16,16,16,16,16,16,16,16,16,16,16"
            ColHeaderText = "NO,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES,MANUFACTURER,UNIT,DOZ,RACK,TIN TAX,TOUT TAX,HSN CODE"
            If P_H <> "" Then
                ColHeaderText = "" : ColHeaderText = P_H
            End If
            If P_W <> "" Then
                ColWidth = ""
                Dim ArrayElement() As String = Split(P_W, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    If ColWidth = "" Then ColWidth = Val(ArrayElement(Cnt)) \ 15 Else ColWidth = ColWidth & "," & Val(ArrayElement(Cnt)) \ 15
                Next
            End If
            If P_A <> "" Then
                ColAlign = ""
                Dim ArrayElement() As String = Split(P_A, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    If ColAlign = "" Then
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = "16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = "32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = "64"
                        Else
                            ColAlign = Val(ArrayElement(Cnt)) * 16
                        End If
                    Else
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = ColAlign & ",16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = ColAlign & ",32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = ColAlign & ",64"
                        Else
                            ColAlign = ColAlign & "," & Val(ArrayElement(Cnt)) * 16
                        End If
                    End If
                Next
            End If
        ElseIf UCase(TableName) = UCase("DataF2") Then
            ColWidth = "1500,1300,1000,3000,2500,1500,1500,1500,1500,2000,3000,2000,1000,1300,1000"
            ColAlign = "16,16,32,16,16,16,16,16,32,16,64,16,16,32,32,16,16,32"
            ColHeaderText = "L.C.NO.,L.C.DATE,L.C QTY.,PRODUCT,PARTY,PARTY REF NO,MRO NO,MRO DATE,MRO QTY,GODOWN, GROSS ATM., REMARKS,SRO NO,SRO DATE,SRO QTY,QRO NO,QRO DATE,QRO QTY"
            If P_H <> "" Then
                ColHeaderText = "" : ColHeaderText = P_H
            End If
            If P_W <> "" Then
                ColWidth = ""
                Dim ArrayElement() As String = Split(P_W, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    If ColWidth = "" Then ColWidth = Val(ArrayElement(Cnt)) \ 15 Else ColWidth = ColWidth & "," & Val(ArrayElement(Cnt)) \ 15
                Next
            End If
            If P_A <> "" Then
                ColAlign = ""
                Dim ArrayElement() As String = Split(P_A, ",")
                For Cnt = 0 To ArrayElement.Length - 1
                    If ColAlign = "" Then
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = "16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = "32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = "64"
                        Else
                            ColAlign = Val(ArrayElement(Cnt)) * 16
                        End If
                    Else
                        If Val(ArrayElement(Cnt)) = 1 Then
                            ColAlign = ColAlign & ",16"
                        ElseIf Val(ArrayElement(Cnt)) = 3 Then
                            ColAlign = ColAlign & ",32"
                        ElseIf Val(ArrayElement(Cnt)) = 7 Then
                            ColAlign = ColAlign & ",64"
                        Else
                            ColAlign = ColAlign & "," & Val(ArrayElement(Cnt)) * 16
                        End If
                    End If
                Next
            End If
        Else
            ColWidth = "" : ColHeaderText = "" : ColAlign = ""
        End If
        KbSetColWidthAndColAlign = "Width And Alignment Adjusted."
    End Function

    ''' <summary>
    ''' Joins WArea and FileName with a backslash and hands the path to ShellExecute with the Open
    ''' verb. The returned text is fixed.
    ''' </summary>
    Public Function KbOpenAnyFile(ByVal FileName As String)
        On Error Resume Next
        Dim ret As Object = Nothing
        Dim fn As String : fn = WArea & "\" & FileName : Dim Cd As String = String.Empty
        Dim Dd As String = String.Empty
        Dim swNormal As Integer = 1
        Dim OpenResult As Integer = ShellExecute(swNormal, _
                           "Open", fn, Cd, _
                           Dd, ret)
        KbOpenAnyFile = "File Opened Sucessfully"
    End Function

    ''' <summary>
    ''' Takes the part of FileName after its last backslash, or the whole name if there is none,
    ''' because the backward loop then ends at 0. It stores that part, upper-cased, as SOPFile of
    ''' the NMaster row whose NDetail matches. For example folder\sub\sop1.pdf stores SOP1.PDF.
    ''' G_con1 must already be open for KE_ExecuteNonQuery.
    ''' </summary>
    Public Function KbWriteFileNameInNMaster(ByVal NDetail As String, ByVal FileName As String)
        On Error Resume Next
        Dim TempChar As Object, LoopCnt As Object, MidNumber As Object, TmpFilename As String = String.Empty
        TempChar = ""
        For LoopCnt = Len(FileName) To 1 Step -1
            TempChar = Mid$(FileName, LoopCnt, 1)
            If TempChar = "\" Then
                Exit For
            Else
                TempChar = ""
            End If
        Next
        MidNumber = Mid(FileName, LoopCnt + 1, Len(FileName) - LoopCnt)
        TmpFilename = "update NMaster set SOPFile = '" & Replace(UCase(Trim(MidNumber)), "'", "''") & "' Where NMaster.NDetail = '" & Replace(UCase(Trim(NDetail)), "'", "''") & "'"
        KE_ExecuteNonQuery(TmpFilename, G_con1)
        KbWriteFileNameInNMaster = "File Successfully Added"
    End Function

    ''' <summary>
    ''' Returns a clone of tbl holding the rows that match filterString, in sortText order. When tbl
    ''' is Nothing or empty, the result is Nothing. After an exception, whatever was built so far is
    ''' returned.
    ''' </summary>
    Public Function pmsReturnDataFromDatatable(ByVal tbl As DataTable, ByVal filterString As String, ByVal sortText As String) As DataTable
        Try
            Dim foundRows As DataRow() = Nothing
            If tbl IsNot Nothing Then
                If tbl.Rows.Count > 0 Then
                    foundRows = tbl.Select(filterString, sortText)
                    pmsReturnDataFromDatatable = tbl.Clone
                    For Each r As DataRow In foundRows
                        pmsReturnDataFromDatatable.ImportRow(r)
                    Next
                End If
            End If
        Catch ex As Exception
            Return pmsReturnDataFromDatatable
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection, from ConnectionString or else ADOStrcnn, and loads the reader into
    ''' a new table. Errors are swallowed, so an empty or partly loaded table comes back.
    ''' </summary>
    Public Function pmsFillDataTable(ByVal Query As String, Optional ByVal ConnectionString As String = "") As DataTable
        If ConnectionString = "" Or IsNothing(ConnectionString) Then
            ConnectionString = ADOStrcnn
        End If
        Dim dtData As DataTable = New DataTable()
        Try
            Using conData As New OleDbConnection(ConnectionString)
                conData.Open()
                Using cmdData As New OleDbCommand(Query, conData)
                    Using rdrData As OleDbDataReader = cmdData.ExecuteReader
                        dtData.Load(rdrData)
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return dtData
    End Function

    ''' <summary>
    ''' Runs a command on a connection of its own and returns the affected row count. Any failure
    ''' gives -1, after the command is disposed and the connection closed.
    ''' </summary>
    Public Function pmsRunSQLQuery(ByVal QueryStr As String, Optional ByVal ConnectionString As String = "") As Integer
        If ConnectionString = "" Then ConnectionString = ADOStrcnn
        'Return value 
        '1 row(s) updated
        '-1 Error occured in inserting data.
        Dim nbrOfRecs As Integer = 0
        'using command object
        Dim cmdInsert As New OleDbCommand
        Dim conData As New OleDbConnection(ConnectionString)
        Try
            cmdInsert = New OleDb.OleDbCommand(QueryStr, conData)
            If conData.State = ConnectionState.Closed Then
                conData.Open()
            End If

            nbrOfRecs = cmdInsert.ExecuteNonQuery()
            cmdInsert.Dispose()
            conData.Close()
            Return nbrOfRecs
        Catch ex As Exception
            cmdInsert.Dispose()
            If conData.State = ConnectionState.Open Then
                conData.Close()
            End If
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs a command on the caller's connection, opening it if closed. The connection stays open
    ''' afterwards unless CloseConnectionAfterWork is True; in that case it is closed even if the
    ''' caller had opened it. An open failure returns -2 and an execution failure returns -1.
    ''' </summary>
    Public Function pmsRunSQLQuery(ByVal QueryStr As String, ByVal asCon As OleDb.OleDbConnection, Optional ByVal CloseConnectionAfterWork As Boolean = False) As Integer
        'Return value 
        '1 row(s) updated
        '-2 Error in opening connection
        '-1 Error occured in inserting data.
        Dim nbrOfRecs As Integer = 0
        'using command object
        Dim cmdInsert As New OleDbCommand
        Try
            If asCon.State = ConnectionState.Closed Then
                asCon.Open()
            End If
        Catch ex As Exception
            Return -2
        End Try
        Try
            cmdInsert = New OleDb.OleDbCommand(QueryStr, asCon)
            nbrOfRecs = cmdInsert.ExecuteNonQuery()
            cmdInsert.Dispose()
            If CloseConnectionAfterWork Then
                asCon.Close()
            End If
            Return nbrOfRecs
        Catch ex As Exception
            cmdInsert.Dispose()
            If CloseConnectionAfterWork Then
                If asCon.State = ConnectionState.Open Then
                    asCon.Close()
                End If
            End If
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Opens a connection and looks for tableName, ignoring case, in the TABLE_NAME column of the
    ''' Tables schema. The Return inside Using still disposes the connection. A failure to open is
    ''' not caught and reaches the caller.
    ''' </summary>
    Public Function TableExists_GetSchema(ByVal tableName As String, ByVal connectionString As String) As Boolean
        Using connection As New OleDbConnection(connectionString)
            connection.Open()
            ' Get the schema for all user tables
            Dim schemaTable As DataTable = connection.GetSchema("Tables")
            ' Check if the table name exists
            For Each row As DataRow In schemaTable.Rows
                If row("TABLE_NAME").ToString().Equals(tableName, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next

            connection.Close()
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Clears every cached existence result, so the next ActivityTableExists call queries the
    ''' schema again.
    ''' </summary>
    Public Sub InvalidateActivityTableSchemaCache()
        SyncLock activityTableSchemaSyncRoot
            activityTableSchemaCache.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Cached wrapper over TableExists_GetSchema. The lock is not held during the schema query, so
    ''' two threads may both query; they store the same answer. An exception from the query is not
    ''' cached and reaches the caller, and every caller shown wraps it in Try.
    ''' </summary>
    Private Function ActivityTableExists(ByVal tableName As String, ByVal connectionString As String) As Boolean
        Dim cacheKey As String = connectionString & ControlChars.NullChar & tableName
        Dim cachedValue As Boolean

        SyncLock activityTableSchemaSyncRoot
            If activityTableSchemaCache.TryGetValue(cacheKey, cachedValue) Then
                Return cachedValue
            End If
        End SyncLock

        Dim tableExists As Boolean = TableExists_GetSchema(tableName, connectionString)

        SyncLock activityTableSchemaSyncRoot
            activityTableSchemaCache(cacheKey) = tableExists
        End SyncLock

        Return tableExists
    End Function

    ''' <summary>
    ''' Walks the ADOX catalog's tables for a name match ignoring case. Any exception while walking
    ''' gives False.
    ''' </summary>
    Public Function TableExists(ByVal cat As ADOX.Catalog, ByVal tableName As String) As Boolean
        Try
            Dim Tbl As ADOX.Table
            For Each Tbl In cat.Tables
                If String.Equals(Tbl.Name, tableName, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Compares field names with LCase, so case is ignored. When no field matches, Exit Function
    ''' returns the default False, and an error also returns False through L0.
    ''' </summary>
    Public Function FieldExists(ByVal rs As Microsoft.Office.Interop.Access.Dao.Recordset, ByVal fieldName As String) As Boolean
        On Error GoTo L0
        Dim i As Integer
        For i = 0 To rs.Fields.Count - 1
            If LCase(rs.Fields(i).Name) = LCase(fieldName) Then
                Return True
            End If
        Next
        Exit Function
L0:

        Return False

    End Function

    ''' <summary>
    ''' Replaces dtDiscount with a freshly filled table. Code holding the previous reference keeps
    ''' the old rows, and on an error the new table stays empty.
    ''' </summary>
    Public Sub getDiscountDataTable()
        On Error Resume Next
        Dim Query As String = String.Empty
        Query = "Select * from discount"
        dtDiscount = New DataTable("Discount")
        Dim adp As New OleDbDataAdapter(Query, ADOStrcnn)
        adp.Fill(dtDiscount)
        adp.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces dtGroup with the rows of [group], named dtProductGroup. Brackets are needed because
    ''' group is a reserved word in SQL.
    ''' </summary>
    Public Sub getGroupDataTable()
        On Error Resume Next
        Dim adp As Object
        Dim Str As String = String.Empty
        Str = "select *  from [group] "
        dtGroup = New DataTable
        adp = New OleDbDataAdapter(Str, ADOStrcnn)
        adp.Fill(dtGroup)
        dtGroup.TableName = "dtProductGroup"
        adp.Dispose()
    End Sub

    Public dtProdBatch As New DataTable
    Public dtStripTabQty As New DataTable
    Public dtMaster_Parameter As DataTable
    Public dtMaster_Company As DataTable
    Public useMultiUnitGlb As Integer

    ''' <summary>
    ''' Returns the first column of the first row as an Int32. When no row comes back, ExecuteScalar
    ''' gives Nothing and Convert.ToInt32 turns that into 0. A DBNull value or a failing query
    ''' raises an exception to the caller.
    ''' </summary>
    Public Function pmsGetScalar(ByVal query As String) As Integer
        Using conData As New OleDbConnection(ADOStrcnn)
            Using cmdData As New OleDbCommand(query, conData)
                conData.Open()
                Return Convert.ToInt32(cmdData.ExecuteScalar)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Recovery path for the sync functions: forces a full reload of dtParameter2 from the
    ''' database. It returns True only if the reloaded cache holds a row for fieldName. The reload
    ''' also reruns the QTYDETAILONF2 normalization and the operator overrides.
    ''' </summary>
    Private Function pmsReloadParameter2CacheAfterSynchronizationFailure(ByVal fieldName As String) As Boolean
        Try
            Dim safeFieldName As String = fieldName.Replace("'", "''")
            If dtParameter2 Is Nothing Then dtParameter2 = New DataTable
            Dim refreshedRows As DataRow() = GetParameter2DataTable("FieldName1='" & safeFieldName & "'", True)
            Return refreshedRows IsNot Nothing AndAlso refreshedRows.Length > 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Updates the cached parameter2 rows after a value was saved, so later reads see it without a
    ''' reload. Values come in column/value pairs, such as ("FieldValue1", 5, "FieldValue2", "X").
    ''' An odd count or a blank column name returns False with the cache untouched. A missing cache
    ''' or column, or any exception, triggers a full reload instead.
    ''' </summary>
    Public Function pmsSynchronizeParameter2CacheValues(ByVal fieldName As String, ByVal ParamArray columnValuePairs() As Object) As Boolean
        Try
            If String.IsNullOrWhiteSpace(fieldName) Then Return False
            If columnValuePairs Is Nothing OrElse columnValuePairs.Length = 0 Then Return False
            If columnValuePairs.Length Mod 2 <> 0 Then Return False

            For pairNo As Integer = 0 To columnValuePairs.Length - 1 Step 2
                If columnValuePairs(pairNo) Is Nothing OrElse String.IsNullOrWhiteSpace(columnValuePairs(pairNo).ToString()) Then
                    Return False
                End If
            Next

            If dtParameter2 Is Nothing OrElse dtParameter2.Columns.Count = 0 Then
                Return pmsReloadParameter2CacheAfterSynchronizationFailure(fieldName)
            End If

            If Not dtParameter2.Columns.Contains("FieldName1") Then
                Return pmsReloadParameter2CacheAfterSynchronizationFailure(fieldName)
            End If

            For pairNo As Integer = 0 To columnValuePairs.Length - 1 Step 2
                Dim valueColumn As String = columnValuePairs(pairNo).ToString()
                If Not dtParameter2.Columns.Contains(valueColumn) Then
                    Return pmsReloadParameter2CacheAfterSynchronizationFailure(fieldName)
                End If
            Next

            Dim safeFieldName As String = fieldName.Replace("'", "''")
            ' Select compares strings ignoring case by default, so every row whose FieldName1
            ' matches in any case is updated. When none matches, a new row is appended.
            Dim matchedRows As DataRow() = dtParameter2.Select("FieldName1='" & safeFieldName & "'")
            If matchedRows.Length > 0 Then
                For Each paraRow As DataRow In matchedRows
                    For pairNo As Integer = 0 To columnValuePairs.Length - 1 Step 2
                        Dim valueColumn As String = columnValuePairs(pairNo).ToString()
                        Dim savedValue As Object = columnValuePairs(pairNo + 1)
                        ' Nothing is stored as DBNull.Value, because a DataRow cell cannot hold
                        ' Nothing.
                        paraRow(valueColumn) = If(savedValue Is Nothing, DBNull.Value, savedValue)
                    Next
                Next
            Else
                Dim newRow As DataRow = dtParameter2.NewRow
                newRow("FieldName1") = fieldName
                For pairNo As Integer = 0 To columnValuePairs.Length - 1 Step 2
                    Dim valueColumn As String = columnValuePairs(pairNo).ToString()
                    Dim savedValue As Object = columnValuePairs(pairNo + 1)
                    newRow(valueColumn) = If(savedValue Is Nothing, DBNull.Value, savedValue)
                Next
                dtParameter2.Rows.Add(newRow)
            End If

            Return True
        Catch
            Return pmsReloadParameter2CacheAfterSynchronizationFailure(fieldName)
        End Try
    End Function

    Public Function pmsSynchronizeParameter2CacheValue(ByVal fieldName As String, ByVal valueColumnName As String, ByVal savedValue As Object) As Boolean
        Return pmsSynchronizeParameter2CacheValues(fieldName, valueColumnName, savedValue)
    End Function

    ''' <summary>
    ''' Returns cached rows matching whereClause, from parameter2 or, when useInternalPara is True,
    ''' from InTernalPara. The table loads when empty or when refresh is True, after an optional
    ''' wait. The caller must quote values inside whereClause. An empty clause, or any exception,
    ''' returns an empty array.
    ''' </summary>
    Public Function GetParameter2DataTable(ByVal whereClause As String, Optional ByVal refresh As Boolean = False, Optional ByVal waitBeforeLoadTime_MS As Integer = 0, Optional ByVal useInternalPara As Boolean = False) As DataRow()
        Try
            If String.IsNullOrWhiteSpace(whereClause) Then Return New DataRow() {}
            If Not useInternalPara Then
                If dtParameter2.Rows.Count = 0 OrElse refresh Then
                    ' The cache is replaced by a new instance, so code holding the old reference
                    ' keeps the old rows.
                    dtParameter2 = New DataTable
                    If waitBeforeLoadTime_MS > 0 Then System.Threading.Thread.Sleep(waitBeforeLoadTime_MS)
                    Using adpParameter2 As New OleDbDataAdapter("SELECT * FROM parameter2 ORDER BY FieldName1", ADOStrcnn)
                        adpParameter2.Fill(dtParameter2)
                    End Using
                    ' Normalization runs before the operator overlay below. An operator-level
                    ' QTYDETAILONF2 value therefore wins in the cache over the value just
                    ' normalized.
                    pmsNormalizeQtyDetailOnF2ForLegacyAutoHistory()
                    Try
                        Dim dtOpr As New DataTable
                        Using adpOpr As New OleDbDataAdapter("SELECT FieldName1, FieldValue1 
                         FROM OperatorRightsDetail 
                         INNER JOIN Operator ON OperatorRightsDetail.Sno = Operator.Sno 
                         WHERE Operator.UserName=?", ADOStrcnn)
                            ' OleDb binds ? parameters by position, so the name given here is not
                            ' matched. A null LoginOperator becomes an empty string.
                            adpOpr.SelectCommand.Parameters.AddWithValue("@UserName", If(LoginOperator, String.Empty))
                            adpOpr.Fill(dtOpr)
                        End Using
                        For Each oprRows As DataRow In dtOpr.Rows

                            ' Only the first parameter2 row with the same FieldName1 takes the
                            ' operator's FieldValue1. Operator fields with no global row are
                            ' ignored.
                            Dim drParameter2 As DataRow() = dtParameter2.Select("FieldName1='" & oprRows("FieldName1").ToString().Replace("'", "''") & "'")
                            If drParameter2.Length > 0 Then
                                drParameter2(0)("FieldValue1") = oprRows("FieldValue1")
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End If
                Return dtParameter2.Select(whereClause)
            Else
                If dtInTernalPara.Rows.Count = 0 OrElse refresh Then
                    dtInTernalPara = New DataTable
                    If waitBeforeLoadTime_MS > 0 Then System.Threading.Thread.Sleep(waitBeforeLoadTime_MS)
                    Using dAdapterParam As New OleDbDataAdapter("SELECT * FROM InTernalPara ORDER BY FieldName1", ADOStrcnn4)
                        dAdapterParam.Fill(dtInTernalPara)
                    End Using
                End If
                Return dtInTernalPara.Select(whereClause)
            End If
        Catch ex As Exception
        End Try
        Return New DataRow() {}
    End Function

    ''' <summary>
    ''' Reads FieldValue1 for the field and compares its text with 0 as a number. So "1" or "2"
    ''' gives True, while "0" or "-1" gives False. Blank or non-numeric text makes the conversion
    ''' throw, which the Catch turns into False, as it does for a missing row.
    ''' </summary>
    Public Function GetParameter2TrueFalse(ByVal FieldName1 As String) As Boolean
        Try
            Dim r() As DataRow = GetParameter2DataTable("FieldName1='" & If(FieldName1, String.Empty).Replace("'", "''") & "'", False, 0)
            If r.Length > 0 Then
                If r(0)("FieldValue1").ToString > 0 Then
                    Return True
                End If
            End If
        Catch ex As Exception : End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the named column of the first parameter row, loading the cache first when it is
    ''' empty or ReFreshTable is True. A blank FieldName returns Nothing right after a load. An
    ''' unknown column, or an empty table, leaves Ret as Nothing because errors are passed over.
    ''' </summary>
    Public Function GetParameterDataTable(ByVal FieldName As String, Optional ByVal ReFreshTable As Boolean = False, Optional ByVal WaitBeforeLoadTime_MS As Integer = 0)
        On Error Resume Next
        Dim Ret As Object

        If dtParameter.Rows.Count = 0 Or ReFreshTable = True Then
            If WaitBeforeLoadTime_MS > 0 Then System.Threading.Thread.Sleep(WaitBeforeLoadTime_MS)
            Dim adp As New OleDbDataAdapter("select * from parameter", ADOStrcnn)
            dtParameter.Clear() : dtParameter.Dispose()
            dtParameter = New DataTable : adp.Fill(dtParameter) : adp.Dispose()
            ' The normalization reads the dtParameter just loaded, so it sees the fresh flag
            ' values.
            pmsNormalizeQtyDetailOnF2ForLegacyAutoHistory()
            If FieldName.Trim = "" Then
                Return Nothing
            End If
        End If
        Ret = dtParameter.Rows(0).Item(FieldName)
        Return Ret

    End Function

    ''' <summary>
    ''' Loads pending party changes into PartyNewRows. It runs only if CompActParty exists and holds
    ''' a marker for company P_Cmp. The gate lets one refresh run at a time, and a second caller
    ''' returns at once without waiting. Errors are swallowed, and the Finally resets the gate on
    ''' every exit, the early Exit Sub paths included.
    ''' </summary>
    Public Sub getNewPartyRow()
        Dim Tmp As Integer = Threading.Interlocked.CompareExchange(partyRefreshGate, 1, 0)
        If Tmp <> 0 Then Exit Sub

        Try
            Dim connectionString As String = G_OleCon.ConnectionString

            If Not ActivityTableExists("CompActParty", connectionString) Then
                Exit Sub
            End If

            Using conData As New OleDbConnection(connectionString)
                conData.Open()

                Dim hasRows As Boolean
                Using cmdData As New OleDbCommand("select top 1 CompName from CompActParty where CompName=?", conData)
                    cmdData.Parameters.AddWithValue("@CompanyName", P_Cmp)
                    Using rdr As OleDbDataReader = cmdData.ExecuteReader
                        hasRows = rdr.HasRows
                    End Using
                End Using

                If Not hasRows Then
                    Exit Sub
                End If

                Dim Query As String = "Select Party.Pcode , Party.Pname, Party.city,Party.dlno, Party.Address1 ,  Party.Address2 , " & _
                  "Party.Address3, District.Districtname ,statemaster.statename  ,Party.Pincode ,Party.bstno ,Party.cstno ,Party.prefby ,  " & _
                  "Party.Phone1 ,Party.Phone2 , Party.Phone3 ,Party.faxno ,Party.email , groupaccount.groupname ,  Party.contactperson , PARTY.STATECODE,  " & _
                  " PARTY.billingon, party.placeofdelivery, party.gstintype,party.less,party.transport,  party.creditdays, party.creditlimit, party.status, party.msrno," & _
                  "party.accounttype,party.dropening, party.cropening,  party.partydistrict, party.validupto1,party.dlno2, party.FoodLicenceNo, " & _
                  "party.dl2valid,party.FoodLicenseExpDate, party.validupto2,party.bname,party.state,party.prodRateYesNo,CompParty.Activity " & _
                  " FROM (((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " & _
                  " LEFT JOIN District ON Party.partydistrict = District.districtno) " & _
                  " LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode) inner join CompParty on Party.pcode=CompParty.pcode " & _
                  " Order By Party.Pname"

                Dim dtData As New DataTable
                Using adpt As New OleDbDataAdapter(Query, conData)
                    adpt.Fill(dtData)
                End Using
                SyncLock partyRowsSyncRoot
                    ' The new table replaces PartyNewRows whole under the lock.
                    PartyNewRows = dtData
                End SyncLock
            End Using
        Catch
        Finally
            Threading.Interlocked.Exchange(partyRefreshGate, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as getNewPartyRow for products, filling ProductNewRows from CompProd when
    ''' CompActProd holds a marker for P_Cmp.
    ''' </summary>
    Public Sub getNewProductRow()
        Dim Tmp As Integer = Threading.Interlocked.CompareExchange(productRefreshGate, 1, 0)
        If Tmp <> 0 Then Exit Sub

        Try
            Dim connectionString As String = G_OleCon.ConnectionString

            If Not ActivityTableExists("CompActProd", connectionString) Then
                Exit Sub
            End If

            Using conData As New OleDbConnection(connectionString)
                conData.Open()

                Dim hasRows As Boolean
                Using cmdData As New OleDbCommand("select top 1 CompName from CompActProd where CompName=?", conData)
                    cmdData.Parameters.AddWithValue("@CompanyName", P_Cmp)
                    Using rdr As OleDbDataReader = cmdData.ExecuteReader
                        hasRows = rdr.HasRows
                    End Using
                End Using

                If Not hasRows Then
                    Exit Sub
                End If

                Dim query As String = String.Empty

                query = "SELECT a.pno1,a.pname,a.pno,LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING, " & _
                    " b.pname as companyname,a.groupname,a.purchasetax as ptax, a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack, " & _
                    " a.rack,a.tintax,a.touttax,a.ProdPack,a.company,a.[unit], a.weight,a.nodiscount,a.[minimum],a.PrdBlock,C.Activity,a.[maximum] " & _
                    " FROM (((product as a left join party as b on a.company =b.pcode) " & _
                    "  left join [unit] as u on a.[unit]=u.unitno) inner join CompProd as C on a.Pno1 = C.Pno1)" & _
                    " UNION ALL SELECT C.pno1,'' as pname,'' as pno,'' AS PACKING,'' as companyname,'' as groupname,0 as ptax,0 as STax,0 as noofcase,'' as mfg,'' as unitname,0 as dpack," & _
                    "'' as rack,0 as tintax,0 as touttax,'' as ProdPack,0 as company,0 as [unit],0 as weight,0 as nodiscount,0 as [minimum],0 as PrdBlock,C.Activity,0 as [maximum]" & _
                    " FROM CompProd as C left join product as a on C.pno1=a.pno1 WHERE C.Activity='DEL' and a.pno1 Is Null"

                Dim dtData As New DataTable
                Using adpt As New OleDbDataAdapter(query, conData)
                    adpt.Fill(dtData)
                End Using
                SyncLock productRowsSyncRoot
                    ProductNewRows = dtData
                End SyncLock
            End Using
        Catch
        Finally
            Threading.Interlocked.Exchange(productRefreshGate, 0)
        End Try
    End Sub

    ''' <summary>
    ''' True when CompActProd holds at least one marker row for company P_Cmp. A missing table or
    ''' any error gives False.
    ''' </summary>
    Public Function HasPendingProductActivity() As Boolean
        Dim hasPending As Boolean = False

        Try
            Dim connectionString As String = G_OleCon.ConnectionString
            If Not ActivityTableExists("CompActProd", connectionString) Then Return False

            Using conData As New OleDbConnection(connectionString)
                conData.Open()

                Using cmdData As New OleDbCommand("select top 1 CompName from CompActProd where CompName=?", conData)
                    cmdData.Parameters.AddWithValue("@CompanyName", P_Cmp)
                    Using rdr As OleDbDataReader = cmdData.ExecuteReader
                        hasPending = rdr.HasRows
                    End Using
                End Using
            End Using
        Catch
            Return False
        End Try

        Return hasPending
    End Function

    ''' <summary>
    ''' Deletes the current company's marker rows from the named table, with P_Cmp passed as a
    ''' parameter. The table name is put straight into the SQL, so callers pass fixed names such as
    ''' CompActParty. Errors are ignored.
    ''' </summary>
    Public Sub clearCompActTable(ByVal tableName As String)
        Try
            Dim connectionString As String = G_OleCon.ConnectionString
            Using conData As New OleDbConnection(connectionString)
                conData.Open()
                Using cmdData As New OleDbCommand("delete from " & tableName & " where CompName=?", conData)
                    cmdData.Parameters.AddWithValue("@CompanyName", P_Cmp)
                    cmdData.ExecuteNonQuery()
                End Using
            End Using
        Catch
        End Try
    End Sub
End Module
