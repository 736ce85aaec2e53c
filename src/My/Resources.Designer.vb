Namespace My.Resources

    ' The project's resources (Resources.resx): blank placeholder images under the names the forms use.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("ELLEVIO.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function GetImage(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, Culture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property Actions_document_print_preview_icon_() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Actions_document_print_preview_icon_")
            End Get
        End Property

        Friend ReadOnly Property Actions_go_jump_today_icon_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Actions_go_jump_today_icon_32")
            End Get
        End Property

        Friend ReadOnly Property Back_Blue_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Back_Blue_16")
            End Get
        End Property

        Friend ReadOnly Property Button_Forward_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Button_Forward_16")
            End Get
        End Property

        Friend ReadOnly Property Button_Next_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Button_Next_16")
            End Get
        End Property

        Friend ReadOnly Property Button_Previous_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Button_Previous_16")
            End Get
        End Property

        Friend ReadOnly Property Button_Rewind_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Button_Rewind_16")
            End Get
        End Property

        Friend ReadOnly Property Cancel_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Cancel_16")
            End Get
        End Property

        Friend ReadOnly Property Chart_1_48() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Chart_1_48")
            End Get
        End Property

        Friend ReadOnly Property Chart_Bar_Table_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Chart_Bar_Table_32")
            End Get
        End Property

        Friend ReadOnly Property Close_Box_Red_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Close_Box_Red_16")
            End Get
        End Property

        Friend ReadOnly Property Credit_card_icon_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Credit_card_icon_16")
            End Get
        End Property

        Friend ReadOnly Property Editing_Compare_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Editing_Compare_32")
            End Get
        End Property

        Friend ReadOnly Property Gem_icon() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Gem_icon")
            End Get
        End Property

        Friend ReadOnly Property Graphicloads_Business_Pie_chart1() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Graphicloads_Business_Pie_chart1")
            End Get
        End Property

        Friend ReadOnly Property Help_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Help_32")
            End Get
        End Property

        Friend ReadOnly Property Home2_grey_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Home2_grey_16")
            End Get
        End Property

        Friend ReadOnly Property Home_Blue_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Home_Blue_32")
            End Get
        End Property

        Friend ReadOnly Property Info_Light_White_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Info_Light_White_32")
            End Get
        End Property

        Friend ReadOnly Property Invoice_48() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Invoice_48")
            End Get
        End Property

        Friend ReadOnly Property New_file_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("New_file_32")
            End Get
        End Property

        Friend ReadOnly Property Ok_Blue_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Ok_Blue_32")
            End Get
        End Property

        Friend ReadOnly Property Print_24() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Print_24")
            End Get
        End Property

        Friend ReadOnly Property R_icon_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("R_icon_16")
            End Get
        End Property

        Friend ReadOnly Property Table_24() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("Table_24")
            End Get
        End Property

        Friend ReadOnly Property To_do_list_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("To_do_list_32")
            End Get
        End Property

        Friend ReadOnly Property _3floppy_unmount16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("_3floppy_unmount16x16")
            End Get
        End Property

        Friend ReadOnly Property account_card_red_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("account_card_red_32")
            End Get
        End Property

        Friend ReadOnly Property account_card_yellow_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("account_card_yellow_32")
            End Get
        End Property

        Friend ReadOnly Property application_view_list() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("application_view_list")
            End Get
        End Property

        Friend ReadOnly Property arrow_refresh_4_icon_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("arrow_refresh_4_icon_32")
            End Get
        End Property

        Friend ReadOnly Property bank_icon() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("bank_icon")
            End Get
        End Property

        Friend ReadOnly Property book_edit() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("book_edit")
            End Get
        End Property

        Friend ReadOnly Property book_of_record_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("book_of_record_32")
            End Get
        End Property

        Friend ReadOnly Property book_of_record_32_3() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("book_of_record_32_3")
            End Get
        End Property

        Friend ReadOnly Property book_of_record_32_31() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("book_of_record_32_31")
            End Get
        End Property

        Friend ReadOnly Property camera_24() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("camera_24")
            End Get
        End Property

        Friend ReadOnly Property cash_register_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("cash_register_32")
            End Get
        End Property

        Friend ReadOnly Property chart_24_2() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("chart_24_2")
            End Get
        End Property

        Friend ReadOnly Property chart_32_2() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("chart_32_2")
            End Get
        End Property

        Friend ReadOnly Property check_page_folded_icon_() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("check_page_folded_icon_")
            End Get
        End Property

        Friend ReadOnly Property copy16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("copy16x16")
            End Get
        End Property

        Friend ReadOnly Property currency_dollar_green16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("currency_dollar_green16x16")
            End Get
        End Property

        Friend ReadOnly Property deletered16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("deletered16x16")
            End Get
        End Property

        Friend ReadOnly Property document_arrow_up_icon_24() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("document_arrow_up_icon_24")
            End Get
        End Property

        Friend ReadOnly Property document_graph32x32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("document_graph32x32")
            End Get
        End Property

        Friend ReadOnly Property document_valid_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("document_valid_16")
            End Get
        End Property

        Friend ReadOnly Property edit_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("edit_16")
            End Get
        End Property

        Friend ReadOnly Property excel() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("excel")
            End Get
        End Property

        Friend ReadOnly Property excel16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("excel16x16")
            End Get
        End Property

        Friend ReadOnly Property excel2_16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("excel2_16x16")
            End Get
        End Property

        Friend ReadOnly Property green_document_download_icon_24() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("green_document_download_icon_24")
            End Get
        End Property

        Friend ReadOnly Property import_red_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("import_red_32")
            End Get
        End Property

        Friend ReadOnly Property import_yellow_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("import_yellow_32")
            End Get
        End Property

        Friend ReadOnly Property invoice_2_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("invoice_2_32")
            End Get
        End Property

        Friend ReadOnly Property invoice_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("invoice_32")
            End Get
        End Property

        Friend ReadOnly Property invoice_32_3() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("invoice_32_3")
            End Get
        End Property

        Friend ReadOnly Property invoice_32_31() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("invoice_32_31")
            End Get
        End Property

        Friend ReadOnly Property invoice_32_4() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("invoice_32_4")
            End Get
        End Property

        Friend ReadOnly Property keyboard_2_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("keyboard_2_32")
            End Get
        End Property

        Friend ReadOnly Property layer_select() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("layer_select")
            End Get
        End Property

        Friend ReadOnly Property list_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("list_32")
            End Get
        End Property

        Friend ReadOnly Property list_bullets_blue_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("list_bullets_blue_32")
            End Get
        End Property

        Friend ReadOnly Property list_bullets_green_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("list_bullets_green_32")
            End Get
        End Property

        Friend ReadOnly Property list_bullets_lightblue_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("list_bullets_lightblue_32")
            End Get
        End Property

        Friend ReadOnly Property list_bullets_pink_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("list_bullets_pink_32")
            End Get
        End Property

        Friend ReadOnly Property new_document_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("new_document_16")
            End Get
        End Property

        Friend ReadOnly Property order_32_2() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("order_32_2")
            End Get
        End Property

        Friend ReadOnly Property pages_icon_48() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("pages_icon_48")
            End Get
        End Property

        Friend ReadOnly Property pdf_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("pdf_32")
            End Get
        End Property

        Friend ReadOnly Property pin_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("pin_32")
            End Get
        End Property

        Friend ReadOnly Property question_icon_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("question_icon_32")
            End Get
        End Property

        Friend ReadOnly Property refresh_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("refresh_32")
            End Get
        End Property

        Friend ReadOnly Property report_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("report_32")
            End Get
        End Property

        Friend ReadOnly Property report_32_2() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("report_32_2")
            End Get
        End Property

        Friend ReadOnly Property report_torn_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("report_torn_32")
            End Get
        End Property

        Friend ReadOnly Property run16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("run16x16")
            End Get
        End Property

        Friend ReadOnly Property run_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("run_32")
            End Get
        End Property

        Friend ReadOnly Property save_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("save_16")
            End Get
        End Property

        Friend ReadOnly Property setup_black_30() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("setup_black_30")
            End Get
        End Property

        Friend ReadOnly Property setup_black_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("setup_black_32")
            End Get
        End Property

        Friend ReadOnly Property setup_green_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("setup_green_32")
            End Get
        End Property

        Friend ReadOnly Property site_backup_and_restore_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("site_backup_and_restore_32")
            End Get
        End Property

        Friend ReadOnly Property sort_columns_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("sort_columns_16")
            End Get
        End Property

        Friend ReadOnly Property stock_add_decimal_place16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("stock_add_decimal_place16x16")
            End Get
        End Property

        Friend ReadOnly Property stock_alignment_centered16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("stock_alignment_centered16x16")
            End Get
        End Property

        Friend ReadOnly Property stock_alignment_left16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("stock_alignment_left16x16")
            End Get
        End Property

        Friend ReadOnly Property stock_alignment_right16x16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("stock_alignment_right16x16")
            End Get
        End Property

        Friend ReadOnly Property stock_delete_decimal_place() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("stock_delete_decimal_place")
            End Get
        End Property

        Friend ReadOnly Property table_select_column_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("table_select_column_16")
            End Get
        End Property

        Friend ReadOnly Property toggle_expand_alt_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("toggle_expand_alt_32")
            End Get
        End Property

        Friend ReadOnly Property zoom_selection_16() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("zoom_selection_16")
            End Get
        End Property

        Friend ReadOnly Property zoom_selection_32() As Global.System.Drawing.Bitmap
            Get
                Return GetImage("zoom_selection_32")
            End Get
        End Property
    End Module
End Namespace
