' Declares two enumerations and nothing else: one chooses among three sources of fonts and colors,
' the other gives fixed integer codes to text token kinds and named font styles.
Namespace S1PrintPreviewControl
''' <summary>
''' With no explicit values, the members are 0, 1 and 2 in declaration order, so reordering them
''' changes any number already stored for a setting.
''' </summary>
Public Enum enColorUsing
    PRINTER_FONTS_AND_COLORS
    TEXT_EDITOR_FONTS_AND_COLORS
    CUSTOM_FONTS_AND_COLORS
End Enum
Public Enum enFonts
    ''' <summary>
    ''' Every member has an explicit value, so an integer converts straight to its member. The codes
    ''' are not contiguous: 21 has no member, and CType(21, enFonts) gives an unnamed value rather
    ''' than an error.
    ''' </summary>
    TOKEN_Plain_Text = 1
    TOKEN_Line_Number = 2
    TOKEN_Visible_WhiteSpace = 3
    TOKEN_Collapsible_Text = 4
    TOKEN_Comment = 5
    TOKEN_CSS_Comment = 6
    TOKEN_CSS_Keyword = 7
    TOKEN_CSS_Property_Name = 8
    TOKEN_CSS_Property_Value = 9
    TOKEN_CSS_Selector = 10
    TOKEN_CSS_String_Value = 11
    TOKEN_Excluded_Code = 12
    TOKEN_HTML_Attribute = 13
    TOKEN_HTML_Attribute_Value = 14
    TOKEN_HTML_Comment = 15
    TOKEN_HTML_Element_Name = 16
    TOKEN_HTML_Entity = 17
    TOKEN_HTML_Operator = 18
    TOKEN_HTML_Server_Side_Script = 19
    TOKEN_HTML_Tag_Delimiter = 20
    ''' <summary>
    ''' Numbering resumes at 22 after the gap and runs without holes up to 67.
    ''' </summary>
    TOKEN_Identifier = 22
    TOKEN_Keyword = 23
    TOKEN_Number = 24
    TOKEN_Operator = 25
    TOKEN_Preprocessor_Keyword = 26
    TOKEN_Read_Only_Region = 27
    TOKEN_String = 28
    TOKEN_Text = 29
    TOKEN_User_Keyword = 30
    TOKEN_XML_Attribute = 31
    TOKEN_XML_Attribute_Quotes = 32
    TOKEN_XML_Attribute_Value = 33
    TOKEN_XML_CData_Section = 34
    TOKEN_XML_Comment = 35
    TOKEN_XML_Delimiter = 36
    TOKEN_XML_Doc_Attribute = 37
    TOKEN_XML_Doc_Comment = 38
    TOKEN_XML_Doc_Tag = 39
    TOKEN_XML_Keyword = 40
    TOKEN_XML_Name = 41
    TOKEN_XML_Processing_Instruction = 42
    TOKEN_XML_Text = 43
    TOKEN_XAML_Attribute = 44
    TOKEN_XAML_Attribute_Quotes = 45
    TOKEN_XAML_Attribute_Value = 46
    TOKEN_XAML_CData_Section = 47
    TOKEN_XAML_Comment = 48
    TOKEN_XAML_Delimiter = 49
    TOKEN_XAML_Keyword = 50
    TOKEN_XAML_Markup_Extension_Class = 51
    TOKEN_XAML_Markup_Extension_Parameter_Name = 52
    TOKEN_XAML_Markup_Extension_Parameter_Value = 53
    TOKEN_XAML_Name = 54
    TOKEN_XAML_Processing_Instruction = 55
    TOKEN_XAML_Text = 56
    TOKEN_Outlines = 57
    TOKEN_Page_Header = 58
    TOKEN_Project_Information = 59
    TOKEN_Table_of_Contents = 60
    TOKEN_Source_Code = 61
    TOKEN_User_Types = 62
    TOKEN_User_Types_Delegates = 63
    TOKEN_User_Types_Enums = 64
    TOKEN_User_Types_Interfaces = 65
    TOKEN_User_Types_Type_parameters = 66
    TOKEN_User_Types_Value_types = 67
    ''' <summary>
    ''' This member is declared before lower values. Enum.GetValues sorts by value, so TOKEN_EOL
    ''' comes last there, after 211.
    ''' </summary>
    TOKEN_EOL = 900
    TOKEN_MAIN_HEADER = 190
    TOKEN_SUB_HEADER = 191
    TOKEN_COLUMN_HEADER = 192
    ''' <summary>
    ''' Codes 200 through 211 form one unbroken block.
    ''' </summary>
    TOKEN_CUSTOM_01 = 200
    BodyText = 201
    Bold = 202
    Normal = 203
    Regular = 204
    Size10Regular = 205
    Size12Regular = 206
    Size15Bold = 207
    ParamLabels = 208
    Custom = 209
    Roboto_Black = 210
    Roboto_Light = 211
End Enum
End Namespace
