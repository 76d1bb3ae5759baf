' Main MDI parent form: the constructor builds the designer controls, attaches a mouse-click
' handler to each top-level menu item, and reads the FULLSCREEN setting from the parameter2 table
' to set both the menu check mark and the shared PMSFullScreen flag. Dispose runs the form's
' termination routine at most once, guarded by a flag, before releasing the designer components.
' The remaining fields hold the timers, info picture boxes and menu items that event handlers
' elsewhere in the partial class bind to.
Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Dim Mymenujk As New ToolStripMenuItem

    Dim showCpanel As Boolean = False
    Public Load_MDIMENU As Boolean = False
    Public P_ActiveFrmCaption As String = String.Empty
    Public jkparm As String = String.Empty
    Public AllowChangeUSER As Boolean = False
    ''' <summary>
    ''' Set once MDIForm_Terminate_Renamed has run, so a repeated Dispose(True) call does not run
    ''' the termination logic a second time.
    ''' </summary>
    Dim iu As Boolean

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Only the items directly under MainMenu1 are visited; nested submenu items are not passed
        ' to AddHandlerForMouseClick by this loop.
        For Each mnusub As ToolStripMenuItem In MainMenu1.Items
            AddHandlerForMouseClick(mnusub)
        Next

        Dim rsdef As ADODB.Recordset
        Dim fullscrn As Short
        rsdef = New ADODB.Recordset
        fullscrn = 0
        ' Counts the parameter2 rows whose FULLSCREEN value is -1, the Visual Basic value of True.
        ' A static cursor is used because ADO reports a real RecordCount for it, whereas a
        ' forward-only cursor reports -1.
        rsdef.Open("select * from parameter2 where FieldName1='FULLSCREEN' AND FieldValue1=-1", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        fullscrn = rsdef.RecordCount
        ' Any matching row turns full screen on: with one row RecordCount is 1, so the menu is
        ' checked and PMSFullScreen becomes True; with zero rows both are cleared.
        If fullscrn > 0 Then
            mnuutlFullScreen.Checked = True
            PMSFullScreen = True
        Else
            mnuutlFullScreen.Checked = False
            PMSFullScreen = False
        End If
        ' If Open throws, this Close is skipped and the exception leaves the constructor, so the
        ' form is never created.
        rsdef.Close()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False, the termination routine and the component cleanup are both
        ' skipped, and only the base class dispose runs.
        If Disposing Then
            If iu = False Then
                MDIForm_Terminate_Renamed()
                iu = True
            End If

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Form dispose runs on both paths so that its own window resources are released.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses elsewhere in the partial class can attach Tick
    ''' handlers to each timer.
    ''' </summary>
    Public WithEvents Timer7 As System.Windows.Forms.Timer
    Public WithEvents TimerSaver As System.Windows.Forms.Timer
    Public WithEvents Pic_InfoVer As System.Windows.Forms.PictureBox
    Public WithEvents Pic_InfoHor As System.Windows.Forms.PictureBox
    Public WithEvents Timer6 As System.Windows.Forms.Timer
    Public WithEvents Timer5 As System.Windows.Forms.Timer
    Public WithEvents Timer4 As System.Windows.Forms.Timer
    Public WithEvents Timer3 As System.Windows.Forms.Timer
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' VB6 compatibility menu arrays let one handler serve several menu items and tell them apart
    ''' by index, as VB6 control arrays did.
    ''' </summary>
    Public WithEvents mnuAwacsEmilan As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnuFav1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents mnusaleent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalepackingent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalepackingconversin As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuquotatintosaletout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusaleord As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalesample As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccmoneyent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalebillwisecoll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurexit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusale As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurchallan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurchallantopurconversion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurschcirent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurorderform As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurremrpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuprodconv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupur As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuacccreent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetstockinent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetttraoutent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetreplin As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetreplout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetreplinout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetsht As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetsur As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetgod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusetgodtrans As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusethold As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockrelease As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusettret As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuprdent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnugrp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnugroupunit As System.Windows.Forms.ToolStripMenuItem
End Class
