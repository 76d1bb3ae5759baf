Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's strongly typed resources, read as My.Resources.X or My.Resources.Resources.X.
    ''' The pictures of the first commit are not in the tree, so every image here is a blank,
    ''' transparent placeholder of icon size and every icon a blank icon. A new object is returned
    ''' on each read, as a generated resource module does.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private Function BlankImage() As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(16, 16, Global.System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        End Function

        Private Function BlankIcon() As Global.System.Drawing.Icon
            Using bmp As Global.System.Drawing.Bitmap = BlankImage()
                Return Global.System.Drawing.Icon.FromHandle(bmp.GetHicon())
            End Using
        End Function

        Friend ReadOnly Property add() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Bank() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property brilelio_logo() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property chart() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property chart_pie() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property cloud_payment_qr() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property cms_faq() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property completeclear() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property crystalreport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property CSVExport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property dashboard_() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property date_icon() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property delAll() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property delete() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property DelRed() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property descending_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property downArrow() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property dst_logo() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property edit() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property email() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property EMIPART() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property ewaybill() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property excelExport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property excelex_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property exit_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Export() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property favicon() As Global.System.Drawing.Icon
            Get
                Return BlankIcon()
            End Get
        End Property

        Friend ReadOnly Property favicon1() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property favorite() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Favourites() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property find_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property function_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property godowntransfer() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property grid_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property group() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Header() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property header_bg() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property History1() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property home() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property html_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property icon18_wrench_allbkg() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property IconChart() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property icon_img_down() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property img2() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property inet() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property inetno() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property inr() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property lefttoright() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property lessArrow() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Light() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property load() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property loading() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property logo() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property mailPng() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property mobile_icon() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property moreArrow() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property multiwork() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property Notebook_Save() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pcsdelete() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pdfexport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pdf_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property PI() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pin() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property PMS_ICON() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pms_lg_png() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property pms_logo() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property portlet_reload_icon() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property print2() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property printButton() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property PrintPreview() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property print_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property qa_icon() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property remove() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property remove_icon_small() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property renewal() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property rptBack() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property rupees() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property rupees_icon() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property save() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property save_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property search_icon_blue() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property search_icon_brown() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property search_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property showsms() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property smsHeadbg() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_activation() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_compose() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_container() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_cross() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_deltemplate() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_downloadTemplate() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_history() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_minus() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_newTemplate() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_plus() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_Recharge() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_reload() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_send() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_Settings() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sms_template() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sort_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sqlImg() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property sum() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property switch() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property temp1() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property tools_tool() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property txtFile() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property up() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property W95MBX04() As Global.System.Drawing.Icon
            Get
                Return BlankIcon()
            End Get
        End Property

        Friend ReadOnly Property Whatsapp() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property wordexport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property _002_01() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property _1466426924_empty_delete_remove_shopping_cart() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property _config() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property _localdb() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

        Friend ReadOnly Property _remotedb() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage()
            End Get
        End Property

    End Module
End Namespace
