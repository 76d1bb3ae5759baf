' Hides menu items on the main MDI form based on boolean columns of the current row in the
' Mytable970 recordset held on pms. A single function checks the columns in a fixed sequence. For
' each column that is False, it sets the linked menu item's Visible to False. Nothing here sets
' Visible to True, so an item keeps its existing state whenever its column is True, and several
' columns can close the same item. The recordset must already be positioned on the wanted row
' before the call.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Object
Imports Microsoft

Partial Module Module10
    ''' <summary>
    ''' Declared without a return type and never assigned a result, so callers get Nothing; its only
    ''' effect is on the menu.
    ''' </summary>
    Public Function MDiMenuOff()
        ' With this in force, a failing statement does not stop the run, and the remaining checks
        ' still execute. Examples are a column name absent from the recordset or a menu item the
        ' form lacks.
        On Error Resume Next
        ' Hiding the top-level sale menu does not change its child items' own Visible values; only
        ' the checks that follow set those.
        If pms.Mytable970.Fields("sale").Value = False Then
            pms.MDIForm1.mnusale.Visible = False
        End If
        If pms.Mytable970.Fields("saleinvoice").Value = False Then
            pms.MDIForm1.mnusaleent.Visible = False
        End If
        ' saleinvoice and saleinvoiceEntry both drive mnusaleent, so either one being False hides
        ' it. For example, with saleinvoice True and saleinvoiceEntry False, the check above
        ' leaves the item alone and this one hides it.
        If pms.Mytable970.Fields("saleinvoiceEntry").Value = False Then
            pms.MDIForm1.mnusaleent.Visible = False
        End If
        If pms.Mytable970.Fields("salepacking").Value = False Then
            pms.MDIForm1.mnusalepackingent.Visible = False
        End If
        ' Same two-column rule as for mnusaleent: salepacking or salepackingentry being False
        ' hides mnusalepackingent.
        If pms.Mytable970.Fields("salepackingentry").Value = False Then
            pms.MDIForm1.mnusalepackingent.Visible = False
        End If
        If pms.Mytable970.Fields("salepackingtoinvoice").Value = False Then
            pms.MDIForm1.mnusalepackingconversin.Visible = False
        End If

        If pms.Mytable970.Fields("salesample").Value = False Then
            pms.MDIForm1.mnusalesample.Visible = False
        End If

        If pms.Mytable970.Fields("purchaseinvoice").Value = False Then
            pms.MDIForm1.mnupur.Visible = False
        End If
        If pms.Mytable970.Fields("purchaseinvoiceentry").Value = False Then
            pms.MDIForm1.mnupurent.Visible = False
        End If
        If pms.Mytable970.Fields("purchasechallan").Value = False Then
            pms.MDIForm1.mnupurchallan.Visible = False
        End If
        If pms.Mytable970.Fields("purchasescheme").Value = False Then
            pms.MDIForm1.mnupurschcirent.Visible = False
        End If
        ' purchasescheme and purchaseschemeentry share mnupurschcirent in the same way, so either
        ' being False hides it.
        If pms.Mytable970.Fields("purchaseschemeentry").Value = False Then
            pms.MDIForm1.mnupurschcirent.Visible = False
        End If
        If pms.Mytable970.Fields("purchaseorder").Value = False Then
            pms.MDIForm1.mnupurorderform.Visible = False
        End If
        If pms.Mytable970.Fields("purchaseremarks").Value = False Then
            ' This item is changed only when the form's Controls collection returns an entry under
            ' that name; otherwise the line leaves the menu unchanged.
            If pms.MDIForm1.Controls("mnupurremrpt") IsNot Nothing Then : pms.MDIForm1.mnupurremrpt.Visible = False : End If
        End If


        ' Several settlement checks below pair a general column with an entry column, such as
        ' settlementtransferin with stientry. Each pair hides one shared item if either of its
        ' columns is False.
        If pms.Mytable970.Fields("settlement").Value = False Then
            pms.MDIForm1.mnuset.Visible = False
        End If
        If pms.Mytable970.Fields("settlementcredit").Value = False Then
            pms.MDIForm1.mnuacccreent.Visible = False
        End If
        If pms.Mytable970.Fields("settlementcreditentry").Value = False Then
            pms.MDIForm1.mnuacccreent.Visible = False
        End If
        If pms.Mytable970.Fields("settlementtransferin").Value = False Then
            pms.MDIForm1.mnusetstockinent.Visible = False
        End If
        If pms.Mytable970.Fields("stientry").Value = False Then
            pms.MDIForm1.mnusetstockinent.Visible = False
        End If
        If pms.Mytable970.Fields("settlementtransferout").Value = False Then
            pms.MDIForm1.mnusetttraoutent.Visible = False
        End If
        If pms.Mytable970.Fields("stoentry").Value = False Then
            pms.MDIForm1.mnusetttraoutent.Visible = False
        End If
        If pms.Mytable970.Fields("settlementreplacementin").Value = False Then
            pms.MDIForm1.mnusetreplin.Visible = False
        End If
        If pms.Mytable970.Fields("rientry").Value = False Then
            pms.MDIForm1.mnusetreplin.Visible = False
        End If
        If pms.Mytable970.Fields("settlementreplacementout").Value = False Then
            pms.MDIForm1.mnusetreplout.Visible = False
        End If
        If pms.Mytable970.Fields("roentry").Value = False Then
            pms.MDIForm1.mnusetreplout.Visible = False
        End If
        If pms.Mytable970.Fields("settlementstockshortage").Value = False Then
            pms.MDIForm1.mnusetsht.Visible = False
        End If
        If pms.Mytable970.Fields("settlementstocksurplus").Value = False Then
            pms.MDIForm1.mnusetsur.Visible = False
        End If
        If pms.Mytable970.Fields("settlementgodownbreakageexpiry").Value = False Then
            pms.MDIForm1.mnusetgod.Visible = False
        End If
        If pms.Mytable970.Fields("settlementstockhold").Value = False Then
            pms.MDIForm1.mnusethold.Visible = False
        End If
        If pms.Mytable970.Fields("SettlementReturnToSupplier").Value = False Then
            pms.MDIForm1.mnusettret.Visible = False
        End If
        ' From here on, each column maps to its own menu item, so one False value hides exactly
        ' one entry.
        If pms.Mytable970.Fields("product").Value = False Then
            pms.MDIForm1.mnuprdent.Visible = False
        End If
        If pms.Mytable970.Fields("group").Value = False Then
            pms.MDIForm1.mnugrp.Visible = False
        End If
        If pms.Mytable970.Fields("unit").Value = False Then
            pms.MDIForm1.mnugroupunit.Visible = False
        End If
        If pms.Mytable970.Fields("Tax").Value = False Then
            pms.MDIForm1.mnucretax.Visible = False
        End If
        If pms.Mytable970.Fields("discount").Value = False Then
            pms.MDIForm1.mnucredis.Visible = False
        End If
        If pms.Mytable970.Fields("scheme").Value = False Then
            pms.MDIForm1.mnucrescheme.Visible = False
        End If
        If pms.Mytable970.Fields("accountmaster").Value = False Then
            pms.MDIForm1.mnupartyent.Visible = False
        End If
        If pms.Mytable970.Fields("accountgroup").Value = False Then
            pms.MDIForm1.mnuaccountaccgroup.Visible = False
        End If
        If pms.Mytable970.Fields("ratestockquery").Value = False Then
            pms.MDIForm1.mnuaccountacc.Visible = False
        End If
        If pms.Mytable970.Fields("voucher").Value = False Then
            pms.MDIForm1.mnuvocmainent.Visible = False
        End If
        If pms.Mytable970.Fields("journal").Value = False Then
            pms.MDIForm1.mnuaccjouent.Visible = False
        End If
        ' Hiding mnuutl and hiding its child items are separate checks, so backup, restore,
        ' repairdatabase and scrolling are still evaluated when utility is False.
        If pms.Mytable970.Fields("utility").Value = False Then
            pms.MDIForm1.mnuutl.Visible = False
        End If
        If pms.Mytable970.Fields("backup").Value = False Then
            pms.MDIForm1.mnuutlbackup.Visible = False
        End If
        If pms.Mytable970.Fields("restore").Value = False Then
            pms.MDIForm1.mnuutlrestore.Visible = False
        End If
        If pms.Mytable970.Fields("repairdatabase").Value = False Then
            pms.MDIForm1.mnuutlrepair.Visible = False
        End If
        If pms.Mytable970.Fields("scrolling").Value = False Then
            pms.MDIForm1.mnuutlscroll.Visible = False
        End If
    End Function
End Module
