Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        'Lines "type;col1,col2,..." read by ExportConstants.GetTortalinColumns.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")>  _
        Public ReadOnly Property TORTALINColumns() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("TORTALINColumns"), Global.System.Collections.Specialized.StringCollection)
            End Get
        End Property

        'Lines "description;propKey;colTag" read by ExportConstants' lookups; the column tags are
        'the text elements of the export XML (and of VelvotroXmlParser's map).
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & _
            "<string>Projektspecifik beskrivelse;PROP_CHAPTERTEXT;projekttekst</string>" & _
            "<string>Indhold;PROP_CHAPTERTEXT;projekttekst</string>" & _
            "<string>Basisbeskrivelse;PROP_CHAPTERBASISTEXT;basistekst</string>" & _
            "<string>Vejledning;PROP_CHAPTERHELP;vejledningstekst</string>" & _
            "<string>KS;PROP_QUALITYCOMMENTS;kstekst</string>" & _
            "<string>Kommentarer;PROP_COMMENTS;kommentarertekst</string>" & _
            "<string>Firmaspecifik beskrivelse;PROP_COMPANYTEXT;firmaspecifiktekst</string></ArrayOfString>")>  _
        Public ReadOnly Property textTypes() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("textTypes"), Global.System.Collections.Specialized.StringCollection)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ZennoLio.My.MySettings
            Get
                Return Global.ZennoLio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
