' Stores per-form settings in the parameter2 table and appends audit entries to an XML log.
' Toggling a menu item writes its checked state through asAlterParameter2Table, which looks in the
' in-memory pms_tbl_Parameter2Table view to choose between UPDATE and INSERT and runs the SQL with
' pmsRunQuery. pmsCheckUncheckContextMenu reads that same view back to restore checked states. The
' row key is the item name, an underscore, then the upper-cased form type. asCreateXMLlogItems
' works on its own and adds one LOG element per call.
Imports System
Imports pmsCommonNet4v2
Imports ELDETRO.pmsCommon
Imports System.Data.OleDb
Public Class pmsCommonClass
    Public Sub asAlterParameter2Table(ByVal FieldName1 As String, ByVal FieldValue1 As String, ByVal FieldValue2 As String, ByVal fieldusedname As String, fieldvalue3 As String)
        Dim strsql As String = String.Empty
        strsql = "Select * from parameter2 where upper(fieldname1)='" & FieldName1 & "'"
        Dim rs As New DataTable
        Dim vw As DataView
        vw = pms_tbl_Parameter2Table.DefaultView
        ' The lookup uses the upper-cased name because inserts store FIELDNAME1 upper-cased.
        vw.RowFilter = "fieldname1='" & FieldName1.ToUpper & "'"
        If vw.Count > 0 Then
            'to alter 
            strsql = "update parameter2 set fieldvalue1=" & FieldValue1 & ", fieldvalue2='" & Replace(FieldValue2, "'", "''") & "', fieldvalue3='" & Replace(fieldvalue3, "'", "''") & "', fieldusedname='" & Replace(fieldusedname, "'", "''") & "'  where upper(fieldname1)='" & FieldName1.ToUpper.Replace("'", "''") & "'"
            pmsRunQuery(strsql)
        Else
            'to addnew
            strsql = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1,FIELDVALUE2,FIELDVALUE3,FIELDUSEDNAME)VALUES('" & FieldName1.ToUpper.Replace("'", "''") & "'," & Val(FieldValue1).ToString & ",'" & Replace(FieldValue2, "'", "''") & "','" & Replace(fieldvalue3, "'", "''") & "','" & Replace(fieldusedname, "'", "''") & "')"
            pmsRunQuery(strsql)
        End If
        ' DefaultView is shared, so the filter is cleared to avoid hiding rows from later users of
        ' the table.
        vw.RowFilter = ""
    End Sub

    Public Sub pmsEnableDisableContextMenu(ByVal obj As Object, ByVal formType As String)
        Dim FieldName1 As String = String.Empty
        FieldName1 = obj.name & "_" & formType.ToUpper
        Dim vfieldvalue1 As Integer
        ' With a Boolean Checked property, True converts to -1 and False to 0.
        vfieldvalue1 = obj.Checked
        If vfieldvalue1 = 0 Then
            obj.Checked = 1
        Else
            obj.Checked = 0
        End If
        vfieldvalue1 = obj.Checked
        Dim objCommon As New pmsCommonClass
        objCommon.asAlterParameter2Table(FieldName1, vfieldvalue1.ToString, "", "", "")
    End Sub
    Public Function pmsCheckUncheckContextMenu(ByVal arContaxtMenu As ArrayList, ByVal formType As String) As ArrayList
        Dim arnames As New ArrayList
        For mIndex As Integer = 0 To arContaxtMenu.Count - 1
            Dim vw As DataView
            vw = pms_tbl_Parameter2Table.DefaultView
            Dim Fieldname1 As ToolStripMenuItem
            Fieldname1 = arContaxtMenu(mIndex)
            vw.RowFilter = "fieldname1='" & Fieldname1.Name & "_" & formType.ToUpper & "'"
            Dim rsTemp As New DataTable
            rsTemp = vw.ToTable
            Dim vFieldValue As Integer = 0
            If vw.Count > 0 Then
                ' -1 is the checked value written by pmsEnableDisableContextMenu. Any other stored
                ' value unchecks the item.
                If rsTemp.Rows(0).Item("fieldvalue1") = -1 Then
                    Fieldname1.Checked = True
                    vFieldValue = 1
                Else
                    Fieldname1.Checked = False
                    vFieldValue = 0
                End If
            End If
            ' Each entry has the form "ItemName:1" or "ItemName:0", in the same order as the input
            ' list.
            arnames.Add(Fieldname1.Name & ":" & vFieldValue.ToString)
            vw.RowFilter = ""
        Next
        Return arnames
    End Function
    Public Sub asCreateXMLlogItems(ByVal asInvType As String, ByVal asInvno As String, ByVal asInvDate As String, ByVal asInvTime As String, ByVal asOperatorName As String, ByVal msgDescription As String)
        Dim DbDir As String = String.Empty
        DbDir = Application.StartupPath & "\OPERATION"
        If Not System.IO.Directory.Exists(DbDir) Then
            System.IO.Directory.CreateDirectory(DbDir)
        End If
        DbDir = Application.StartupPath & "\OPERATION\LOG"
        If Not System.IO.Directory.Exists(DbDir) Then
            System.IO.Directory.CreateDirectory(DbDir)
        End If
        Dim myPath As String = Application.StartupPath & "\OPERATION\LOG\pmsItemsHistory.xml"
        ' On first use this writes an empty PMS root, so the Load below always has a document
        ' element to append to.
        If Not System.IO.File.Exists(myPath) Then
            Dim xmlWriter As New Xml.XmlTextWriter(myPath, System.Text.Encoding.UTF8)
            xmlWriter.WriteStartDocument(True)
            xmlWriter.Formatting = Xml.Formatting.Indented
            xmlWriter.Indentation = 2
            xmlWriter.WriteStartElement("PMS")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
            xmlWriter.Close()
        End If

        Dim desktopName As String = String.Empty
        Dim myComputer As New Microsoft.VisualBasic.Devices.Computer
        desktopName = myComputer.Name
        Dim firstdoc As New Xml.XmlDocument
        firstdoc.Load(myPath)

        Dim newele As Xml.XmlElement = firstdoc.CreateElement("LOG")
        Dim newfields As String = String.Empty
        ' The values are escaped because they are concatenated into InnerXml. An unescaped < or &
        ' would make the assignment fail to parse.
        newfields = "<INVTYPE>" & System.Security.SecurityElement.Escape(asInvType) & "</INVTYPE>" &
            "<INVNO>" & System.Security.SecurityElement.Escape(asInvno) & "</INVNO>" &
            "<INVDATE>" & System.Security.SecurityElement.Escape(asInvDate) & "</INVDATE>" &
            "<INVTIME>" & System.Security.SecurityElement.Escape(asInvTime) & "</INVTIME>" &
            "<OPERATOR>" & System.Security.SecurityElement.Escape(asOperatorName) & "</OPERATOR>" &
            "<COMPNAME>" & System.Security.SecurityElement.Escape(desktopName) & "</COMPNAME>" &
            "<DESC>" & System.Security.SecurityElement.Escape(msgDescription) & "</DESC>" &
            "<DateTime>" & Format(Now, "dd/MM/yy hh:mm:ssfff") & "</DateTime>"
        newele.InnerXml = newfields
        firstdoc.DocumentElement.AppendChild(newele)
        ' The whole file is loaded and rewritten on every call, so each call costs more as the log
        ' grows.
        firstdoc.Save(myPath)
    End Sub

End Class
