''' <summary>
''' Defines a logging contract and a set of named log message identifiers. Implementers receive
''' either a free-form message with two optional string arguments or an exception object. The
''' message is typed Object, so a LogMessage member, a string or any other value can be passed. The
''' enum members are grouped by name prefix, but a group's values need not be contiguous.
''' </summary>
Public Interface ILogger

    ''' <summary>
    ''' Both optional arguments default to an empty string, so an implementer cannot tell an omitted
    ''' argument from an explicitly passed empty one.
    ''' </summary>
    Sub SendLog(message As Object, Optional param1 As String = "", Optional param2 As String = "")
    Sub SendException(ex As System.Exception)
End Interface

''' <summary>
''' No member has an explicit value, so numbering starts at 0 with error_log and rises by one in
''' declaration order, ignoring blank lines: series_line_size is 8. Inserting a member shifts every
''' later value, which matters anywhere the numbers are stored.
''' </summary>
Public Enum LogMessage
    error_log
    technical_drawing_change_dots
    technical_drawing_color
    technical_drawing_line_size
    technical_drawing_line_style
    technical_drawing_update_properties
    technical_drawing_copy_data
    technical_drawing_replicate

    series_line_size
    series_line_style
    series_filling_style
    series_update_properties
    series_copy_data

    chartcenter_open
    chartcenter_new_tab
    chartcenter_compare_main_index
    chartcenter_compare_sector_index
    chartcenter_add_watching_list
    chartcenter_rename_watching_list
    chartcenter_delete_watching_list
    chartcenter_save_as_picture
    chartcenter_print
    chartcenter_print_preview
    chartcenter_save_template
    chartcenter_open_template
    chartcenter_load_from_file
    chartcenter_add_market
    chartcenter_settings
    chartcenter_add_indicator
    chartcenter_add_moving_average
    chartcenter_add_technical_drawing
    chartcenter_indicator_count
    chartcenter_technical_drawing_count
    chartcenter_moving_average_count
    chartcenter_export_techincal_drawings
    chartcenter_import_techincal_drawings
    chartcenter_delete_techincal_drawings_all_companies
    chartcenter_delete_techincal_drawings_single_company
    chartcenter_template
    chartcenter_duration
    chartcenter_interval
    chartcenter_show_volume
    chartcenter_data_box
    chartcenter_reload_data
    chartcenter_show_chart_values
    chartcenter_save_picture
    chartcenter_open_in_chart_center
    chartcenter_price_stylee
    chartcenter_zoom_box
    chartcenter_show_cross
    chartcenter_bind
    chartcenter_update_properties
    chartcenter_save_technical_drawings_on_exit
    chartcenter_ignore_technical_drawings_on_exit
    chartcenter_template_open
    chartcenter_template_save
    chartcenter_save_template_as
    ''' <summary>
    ''' These two series members sit among chartcenter members, so a range check on numeric values
    ''' cannot select one prefix group.
    ''' </summary>
    series_color_up
    series_color_down
    chartcenter_open_recent_template
    chartcenter_load_data_from_file
    chartcenter_add_extra_space
    chartcenter_remove_extra_space
    chartcenter_data_adjustment
    chartceter_chart_values
    chartcenter_resize

    metastock_enabled
    metastock_disabled

    background_color

    companies_panel_show
    companies_panel_hide
    company_watching_list_add
    company_watching_list_delete
End Enum
