Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ObvaFen.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property bmpLARGEICONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmpLARGEICONS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property bmpSMALLICONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmpSMALLICONS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property bmpSPLASH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmpSPLASH", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property bmpTOOLBARICONS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmpTOOLBARICONS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CUSTOM_AVI_SPINNINGLOGO() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_AVI_SPINNINGLOGO", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property CUSTOM_HTMLSPECIAL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CUSTOM_HTMLSPECIAL", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property EXPORT_TENDERLIST() As String
            Get
                Return ResourceManager.GetString("EXPORT_TENDERLIST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IMPORT_DATABASE() As String
            Get
                Return ResourceManager.GetString("IMPORT_DATABASE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property import_database_ended() As String
            Get
                Return ResourceManager.GetString("import_database_ended", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LicenseLockFailed() As String
            Get
                Return ResourceManager.GetString("LicenseLockFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LicenseUnLockFailed() As String
            Get
                Return ResourceManager.GetString("LicenseUnLockFailed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property obvaFen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("obvaFen", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property obvaFen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("obvaFen2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ludoclogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ludoclogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ADD_ENTERPRISE_TYPE() As String
            Get
                Return ResourceManager.GetString("RES_ADD_ENTERPRISE_TYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ALLOW_EDIT_BASISBESKRIVELSE() As String
            Get
                Return ResourceManager.GetString("RES_ALLOW_EDIT_BASISBESKRIVELSE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_APRIL() As String
            Get
                Return ResourceManager.GetString("RES_APRIL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_AUGUST() As String
            Get
                Return ResourceManager.GetString("RES_AUGUST", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_AUTONUM_SECTIONS() As String
            Get
                Return ResourceManager.GetString("RES_AUTONUM_SECTIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_BNUM() As String
            Get
                Return ResourceManager.GetString("RES_BNUM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_CANCEL() As String
            Get
                Return ResourceManager.GetString("RES_CANCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_CANNOT_DELETE_ENTREPRISETYPE() As String
            Get
                Return ResourceManager.GetString("RES_CANNOT_DELETE_ENTREPRISETYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_CENTER_TABULATION() As String
            Get
                Return ResourceManager.GetString("RES_CENTER_TABULATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_CHOOSE_WORK() As String
            Get
                Return ResourceManager.GetString("RES_CHOOSE_WORK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_CLOSE_BEFORE_EXPORT() As String
            Get
                Return ResourceManager.GetString("RES_CLOSE_BEFORE_EXPORT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_COPY_FAILED() As String
            Get
                Return ResourceManager.GetString("RES_COPY_FAILED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_DAY_OF_PUBLICATION() As String
            Get
                Return ResourceManager.GetString("RES_DAY_OF_PUBLICATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_DECEMBER() As String
            Get
                Return ResourceManager.GetString("RES_DECEMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_DECIMAL_TABULATION() As String
            Get
                Return ResourceManager.GetString("RES_DECIMAL_TABULATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_DELETE_ENTERPRISE_TYPE() As String
            Get
                Return ResourceManager.GetString("RES_DELETE_ENTERPRISE_TYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_DELETE_ENTREPRISETYPE() As String
            Get
                Return ResourceManager.GetString("RES_DELETE_ENTREPRISETYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ENTREPRISETYPE_EXISTS() As String
            Get
                Return ResourceManager.GetString("RES_ENTREPRISETYPE_EXISTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ERROR_DURING_SAVE() As String
            Get
                Return ResourceManager.GetString("RES_ERROR_DURING_SAVE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ERROR_DURING_SQLQUERY() As String
            Get
                Return ResourceManager.GetString("RES_ERROR_DURING_SQLQUERY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ERROR_OCURRED_DURING_START() As String
            Get
                Return ResourceManager.GetString("RES_ERROR_OCURRED_DURING_START", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ERROR_ON_ENTREPRISE_TYPE_DELETE() As String
            Get
                Return ResourceManager.GetString("RES_ERROR_ON_ENTREPRISE_TYPE_DELETE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_FEBRUARY() As String
            Get
                Return ResourceManager.GetString("RES_FEBRUARY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_FILE_IS_LOCKED() As String
            Get
                Return ResourceManager.GetString("RES_FILE_IS_LOCKED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_ITALIC() As String
            Get
                Return ResourceManager.GetString("RES_ITALIC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_JANUARY() As String
            Get
                Return ResourceManager.GetString("RES_JANUARY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_JULY() As String
            Get
                Return ResourceManager.GetString("RES_JULY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_JUNE() As String
            Get
                Return ResourceManager.GetString("RES_JUNE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_LEFT_TABULATION() As String
            Get
                Return ResourceManager.GetString("RES_LEFT_TABULATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_LIST_WITH_LETTERS() As String
            Get
                Return ResourceManager.GetString("RES_LIST_WITH_LETTERS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_MAKE_REVISION() As String
            Get
                Return ResourceManager.GetString("RES_MAKE_REVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_MARCH() As String
            Get
                Return ResourceManager.GetString("RES_MARCH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_MAY() As String
            Get
                Return ResourceManager.GetString("RES_MAY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_MONTH_OF_PUBLICATION() As String
            Get
                Return ResourceManager.GetString("RES_MONTH_OF_PUBLICATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_MOVE_LEFT() As String
            Get
                Return ResourceManager.GetString("RES_MOVE_LEFT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_NOVEMBER() As String
            Get
                Return ResourceManager.GetString("RES_NOVEMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_OCTOBER() As String
            Get
                Return ResourceManager.GetString("RES_OCTOBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_OK() As String
            Get
                Return ResourceManager.GetString("RES_OK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_OPTIONS() As String
            Get
                Return ResourceManager.GetString("RES_OPTIONS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_PASSWORD() As String
            Get
                Return ResourceManager.GetString("RES_PASSWORD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_PASSWORD_NOTICE() As String
            Get
                Return ResourceManager.GetString("RES_PASSWORD_NOTICE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_REMOVE_PANEL() As String
            Get
                Return ResourceManager.GetString("RES_REMOVE_PANEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_REVISONNAME_REQUIRED() As String
            Get
                Return ResourceManager.GetString("RES_REVISONNAME_REQUIRED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_RIGHT_TABULATION() As String
            Get
                Return ResourceManager.GetString("RES_RIGHT_TABULATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_SAME_INDEX_EXISTS() As String
            Get
                Return ResourceManager.GetString("RES_SAME_INDEX_EXISTS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_SAVE_CHANGES_TO() As String
            Get
                Return ResourceManager.GetString("RES_SAVE_CHANGES_TO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_SEPTEMBER() As String
            Get
                Return ResourceManager.GetString("RES_SEPTEMBER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_SHOW_HORIZONTAL_PANE() As String
            Get
                Return ResourceManager.GetString("RES_SHOW_HORIZONTAL_PANE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_SHOW_REVISION() As String
            Get
                Return ResourceManager.GetString("RES_SHOW_REVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_START_AUTONUM() As String
            Get
                Return ResourceManager.GetString("RES_START_AUTONUM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_TOGGLE_MARK() As String
            Get
                Return ResourceManager.GetString("RES_TOGGLE_MARK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_TYPE_PASSWORD() As String
            Get
                Return ResourceManager.GetString("RES_TYPE_PASSWORD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_UNDELETE_ENTITY() As String
            Get
                Return ResourceManager.GetString("RES_UNDELETE_ENTITY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_UNDELETE_ENTITY_TITEL() As String
            Get
                Return ResourceManager.GetString("RES_UNDELETE_ENTITY_TITEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_UNMARK_FOR_REVISION() As String
            Get
                Return ResourceManager.GetString("RES_UNMARK_FOR_REVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_USE_TEMPLATE_FONT() As String
            Get
                Return ResourceManager.GetString("RES_USE_TEMPLATE_FONT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RES_YEAR_OF_PUBLICATION() As String
            Get
                Return ResourceManager.GetString("RES_YEAR_OF_PUBLICATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str101() As String
            Get
                Return ResourceManager.GetString("str101", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str104() As String
            Get
                Return ResourceManager.GetString("str104", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str105() As String
            Get
                Return ResourceManager.GetString("str105", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str106() As String
            Get
                Return ResourceManager.GetString("str106", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str107() As String
            Get
                Return ResourceManager.GetString("str107", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str108() As String
            Get
                Return ResourceManager.GetString("str108", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str109() As String
            Get
                Return ResourceManager.GetString("str109", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str110() As String
            Get
                Return ResourceManager.GetString("str110", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str111() As String
            Get
                Return ResourceManager.GetString("str111", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str112() As String
            Get
                Return ResourceManager.GetString("str112", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str113() As String
            Get
                Return ResourceManager.GetString("str113", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str114() As String
            Get
                Return ResourceManager.GetString("str114", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str115() As String
            Get
                Return ResourceManager.GetString("str115", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str116() As String
            Get
                Return ResourceManager.GetString("str116", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str117() As String
            Get
                Return ResourceManager.GetString("str117", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str118() As String
            Get
                Return ResourceManager.GetString("str118", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str119() As String
            Get
                Return ResourceManager.GetString("str119", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str120() As String
            Get
                Return ResourceManager.GetString("str120", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str121() As String
            Get
                Return ResourceManager.GetString("str121", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str122() As String
            Get
                Return ResourceManager.GetString("str122", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str123() As String
            Get
                Return ResourceManager.GetString("str123", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str124() As String
            Get
                Return ResourceManager.GetString("str124", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str125() As String
            Get
                Return ResourceManager.GetString("str125", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str126() As String
            Get
                Return ResourceManager.GetString("str126", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str127() As String
            Get
                Return ResourceManager.GetString("str127", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str128() As String
            Get
                Return ResourceManager.GetString("str128", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str129() As String
            Get
                Return ResourceManager.GetString("str129", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str130() As String
            Get
                Return ResourceManager.GetString("str130", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str131() As String
            Get
                Return ResourceManager.GetString("str131", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str132() As String
            Get
                Return ResourceManager.GetString("str132", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str133() As String
            Get
                Return ResourceManager.GetString("str133", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str134() As String
            Get
                Return ResourceManager.GetString("str134", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str135() As String
            Get
                Return ResourceManager.GetString("str135", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str136() As String
            Get
                Return ResourceManager.GetString("str136", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str137() As String
            Get
                Return ResourceManager.GetString("str137", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str138() As String
            Get
                Return ResourceManager.GetString("str138", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str139() As String
            Get
                Return ResourceManager.GetString("str139", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str140() As String
            Get
                Return ResourceManager.GetString("str140", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str141() As String
            Get
                Return ResourceManager.GetString("str141", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str142() As String
            Get
                Return ResourceManager.GetString("str142", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str143() As String
            Get
                Return ResourceManager.GetString("str143", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str145() As String
            Get
                Return ResourceManager.GetString("str145", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str146() As String
            Get
                Return ResourceManager.GetString("str146", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str147() As String
            Get
                Return ResourceManager.GetString("str147", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str148() As String
            Get
                Return ResourceManager.GetString("str148", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str149() As String
            Get
                Return ResourceManager.GetString("str149", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str150() As String
            Get
                Return ResourceManager.GetString("str150", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str151() As String
            Get
                Return ResourceManager.GetString("str151", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str152() As String
            Get
                Return ResourceManager.GetString("str152", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str153() As String
            Get
                Return ResourceManager.GetString("str153", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str154() As String
            Get
                Return ResourceManager.GetString("str154", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str155() As String
            Get
                Return ResourceManager.GetString("str155", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str156() As String
            Get
                Return ResourceManager.GetString("str156", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str157() As String
            Get
                Return ResourceManager.GetString("str157", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str158() As String
            Get
                Return ResourceManager.GetString("str158", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str159() As String
            Get
                Return ResourceManager.GetString("str159", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str160() As String
            Get
                Return ResourceManager.GetString("str160", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str161() As String
            Get
                Return ResourceManager.GetString("str161", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str162() As String
            Get
                Return ResourceManager.GetString("str162", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str163() As String
            Get
                Return ResourceManager.GetString("str163", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str164() As String
            Get
                Return ResourceManager.GetString("str164", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str165() As String
            Get
                Return ResourceManager.GetString("str165", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str166() As String
            Get
                Return ResourceManager.GetString("str166", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str167() As String
            Get
                Return ResourceManager.GetString("str167", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str168() As String
            Get
                Return ResourceManager.GetString("str168", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str169() As String
            Get
                Return ResourceManager.GetString("str169", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str170() As String
            Get
                Return ResourceManager.GetString("str170", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str171() As String
            Get
                Return ResourceManager.GetString("str171", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str172() As String
            Get
                Return ResourceManager.GetString("str172", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str173() As String
            Get
                Return ResourceManager.GetString("str173", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str174() As String
            Get
                Return ResourceManager.GetString("str174", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str175() As String
            Get
                Return ResourceManager.GetString("str175", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str176() As String
            Get
                Return ResourceManager.GetString("str176", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str177() As String
            Get
                Return ResourceManager.GetString("str177", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str178() As String
            Get
                Return ResourceManager.GetString("str178", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str179() As String
            Get
                Return ResourceManager.GetString("str179", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str180() As String
            Get
                Return ResourceManager.GetString("str180", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str181() As String
            Get
                Return ResourceManager.GetString("str181", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str182() As String
            Get
                Return ResourceManager.GetString("str182", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str183() As String
            Get
                Return ResourceManager.GetString("str183", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str184() As String
            Get
                Return ResourceManager.GetString("str184", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str185() As String
            Get
                Return ResourceManager.GetString("str185", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str186() As String
            Get
                Return ResourceManager.GetString("str186", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str187() As String
            Get
                Return ResourceManager.GetString("str187", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str188() As String
            Get
                Return ResourceManager.GetString("str188", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str189() As String
            Get
                Return ResourceManager.GetString("str189", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str190() As String
            Get
                Return ResourceManager.GetString("str190", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str192() As String
            Get
                Return ResourceManager.GetString("str192", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str193() As String
            Get
                Return ResourceManager.GetString("str193", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str194() As String
            Get
                Return ResourceManager.GetString("str194", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str195() As String
            Get
                Return ResourceManager.GetString("str195", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str196() As String
            Get
                Return ResourceManager.GetString("str196", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str197() As String
            Get
                Return ResourceManager.GetString("str197", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str198() As String
            Get
                Return ResourceManager.GetString("str198", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str199() As String
            Get
                Return ResourceManager.GetString("str199", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str200() As String
            Get
                Return ResourceManager.GetString("str200", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str201() As String
            Get
                Return ResourceManager.GetString("str201", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str202() As String
            Get
                Return ResourceManager.GetString("str202", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str203() As String
            Get
                Return ResourceManager.GetString("str203", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str204() As String
            Get
                Return ResourceManager.GetString("str204", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str205() As String
            Get
                Return ResourceManager.GetString("str205", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str206() As String
            Get
                Return ResourceManager.GetString("str206", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str207() As String
            Get
                Return ResourceManager.GetString("str207", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str208() As String
            Get
                Return ResourceManager.GetString("str208", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str209() As String
            Get
                Return ResourceManager.GetString("str209", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str210() As String
            Get
                Return ResourceManager.GetString("str210", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str211() As String
            Get
                Return ResourceManager.GetString("str211", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str212() As String
            Get
                Return ResourceManager.GetString("str212", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str213() As String
            Get
                Return ResourceManager.GetString("str213", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str214() As String
            Get
                Return ResourceManager.GetString("str214", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str215() As String
            Get
                Return ResourceManager.GetString("str215", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str216() As String
            Get
                Return ResourceManager.GetString("str216", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str217() As String
            Get
                Return ResourceManager.GetString("str217", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str218() As String
            Get
                Return ResourceManager.GetString("str218", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str219() As String
            Get
                Return ResourceManager.GetString("str219", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str220() As String
            Get
                Return ResourceManager.GetString("str220", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str221() As String
            Get
                Return ResourceManager.GetString("str221", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str222() As String
            Get
                Return ResourceManager.GetString("str222", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str223() As String
            Get
                Return ResourceManager.GetString("str223", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str224() As String
            Get
                Return ResourceManager.GetString("str224", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str225() As String
            Get
                Return ResourceManager.GetString("str225", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str226() As String
            Get
                Return ResourceManager.GetString("str226", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str227() As String
            Get
                Return ResourceManager.GetString("str227", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str228() As String
            Get
                Return ResourceManager.GetString("str228", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str229() As String
            Get
                Return ResourceManager.GetString("str229", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str230() As String
            Get
                Return ResourceManager.GetString("str230", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str231() As String
            Get
                Return ResourceManager.GetString("str231", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str232() As String
            Get
                Return ResourceManager.GetString("str232", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str233() As String
            Get
                Return ResourceManager.GetString("str233", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str234() As String
            Get
                Return ResourceManager.GetString("str234", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str235() As String
            Get
                Return ResourceManager.GetString("str235", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str236() As String
            Get
                Return ResourceManager.GetString("str236", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str237() As String
            Get
                Return ResourceManager.GetString("str237", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str238() As String
            Get
                Return ResourceManager.GetString("str238", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str239() As String
            Get
                Return ResourceManager.GetString("str239", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str240() As String
            Get
                Return ResourceManager.GetString("str240", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str241() As String
            Get
                Return ResourceManager.GetString("str241", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str242() As String
            Get
                Return ResourceManager.GetString("str242", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str243() As String
            Get
                Return ResourceManager.GetString("str243", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str244() As String
            Get
                Return ResourceManager.GetString("str244", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str245() As String
            Get
                Return ResourceManager.GetString("str245", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str246() As String
            Get
                Return ResourceManager.GetString("str246", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str247() As String
            Get
                Return ResourceManager.GetString("str247", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str248() As String
            Get
                Return ResourceManager.GetString("str248", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str249() As String
            Get
                Return ResourceManager.GetString("str249", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str250() As String
            Get
                Return ResourceManager.GetString("str250", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str251() As String
            Get
                Return ResourceManager.GetString("str251", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str252() As String
            Get
                Return ResourceManager.GetString("str252", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str253() As String
            Get
                Return ResourceManager.GetString("str253", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str254() As String
            Get
                Return ResourceManager.GetString("str254", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str255() As String
            Get
                Return ResourceManager.GetString("str255", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str256() As String
            Get
                Return ResourceManager.GetString("str256", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str257() As String
            Get
                Return ResourceManager.GetString("str257", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str259() As String
            Get
                Return ResourceManager.GetString("str259", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str260() As String
            Get
                Return ResourceManager.GetString("str260", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str261() As String
            Get
                Return ResourceManager.GetString("str261", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str263() As String
            Get
                Return ResourceManager.GetString("str263", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str264() As String
            Get
                Return ResourceManager.GetString("str264", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str265() As String
            Get
                Return ResourceManager.GetString("str265", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str266() As String
            Get
                Return ResourceManager.GetString("str266", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str267() As String
            Get
                Return ResourceManager.GetString("str267", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str268() As String
            Get
                Return ResourceManager.GetString("str268", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str269() As String
            Get
                Return ResourceManager.GetString("str269", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str270() As String
            Get
                Return ResourceManager.GetString("str270", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str271() As String
            Get
                Return ResourceManager.GetString("str271", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str272() As String
            Get
                Return ResourceManager.GetString("str272", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str274() As String
            Get
                Return ResourceManager.GetString("str274", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str275() As String
            Get
                Return ResourceManager.GetString("str275", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str276() As String
            Get
                Return ResourceManager.GetString("str276", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str277() As String
            Get
                Return ResourceManager.GetString("str277", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str278() As String
            Get
                Return ResourceManager.GetString("str278", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str279() As String
            Get
                Return ResourceManager.GetString("str279", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str280() As String
            Get
                Return ResourceManager.GetString("str280", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str281() As String
            Get
                Return ResourceManager.GetString("str281", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str282() As String
            Get
                Return ResourceManager.GetString("str282", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str283() As String
            Get
                Return ResourceManager.GetString("str283", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str284() As String
            Get
                Return ResourceManager.GetString("str284", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str285() As String
            Get
                Return ResourceManager.GetString("str285", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str286() As String
            Get
                Return ResourceManager.GetString("str286", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str287() As String
            Get
                Return ResourceManager.GetString("str287", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str288() As String
            Get
                Return ResourceManager.GetString("str288", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str289() As String
            Get
                Return ResourceManager.GetString("str289", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str290() As String
            Get
                Return ResourceManager.GetString("str290", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str291() As String
            Get
                Return ResourceManager.GetString("str291", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str292() As String
            Get
                Return ResourceManager.GetString("str292", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str293() As String
            Get
                Return ResourceManager.GetString("str293", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str294() As String
            Get
                Return ResourceManager.GetString("str294", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str295() As String
            Get
                Return ResourceManager.GetString("str295", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str296() As String
            Get
                Return ResourceManager.GetString("str296", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str297() As String
            Get
                Return ResourceManager.GetString("str297", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str298() As String
            Get
                Return ResourceManager.GetString("str298", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str299() As String
            Get
                Return ResourceManager.GetString("str299", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str300() As String
            Get
                Return ResourceManager.GetString("str300", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str301() As String
            Get
                Return ResourceManager.GetString("str301", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str302() As String
            Get
                Return ResourceManager.GetString("str302", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str303() As String
            Get
                Return ResourceManager.GetString("str303", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str304() As String
            Get
                Return ResourceManager.GetString("str304", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str305() As String
            Get
                Return ResourceManager.GetString("str305", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str306() As String
            Get
                Return ResourceManager.GetString("str306", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str307() As String
            Get
                Return ResourceManager.GetString("str307", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str308() As String
            Get
                Return ResourceManager.GetString("str308", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str309() As String
            Get
                Return ResourceManager.GetString("str309", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str310() As String
            Get
                Return ResourceManager.GetString("str310", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str311() As String
            Get
                Return ResourceManager.GetString("str311", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str312() As String
            Get
                Return ResourceManager.GetString("str312", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str313() As String
            Get
                Return ResourceManager.GetString("str313", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str314() As String
            Get
                Return ResourceManager.GetString("str314", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str315() As String
            Get
                Return ResourceManager.GetString("str315", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str316() As String
            Get
                Return ResourceManager.GetString("str316", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str317() As String
            Get
                Return ResourceManager.GetString("str317", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str318() As String
            Get
                Return ResourceManager.GetString("str318", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str319() As String
            Get
                Return ResourceManager.GetString("str319", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str320() As String
            Get
                Return ResourceManager.GetString("str320", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str321() As String
            Get
                Return ResourceManager.GetString("str321", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str322() As String
            Get
                Return ResourceManager.GetString("str322", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str323() As String
            Get
                Return ResourceManager.GetString("str323", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str324() As String
            Get
                Return ResourceManager.GetString("str324", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str325() As String
            Get
                Return ResourceManager.GetString("str325", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str326() As String
            Get
                Return ResourceManager.GetString("str326", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str327() As String
            Get
                Return ResourceManager.GetString("str327", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str328() As String
            Get
                Return ResourceManager.GetString("str328", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str329() As String
            Get
                Return ResourceManager.GetString("str329", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str330() As String
            Get
                Return ResourceManager.GetString("str330", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str331() As String
            Get
                Return ResourceManager.GetString("str331", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str332() As String
            Get
                Return ResourceManager.GetString("str332", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str333() As String
            Get
                Return ResourceManager.GetString("str333", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str334() As String
            Get
                Return ResourceManager.GetString("str334", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str335() As String
            Get
                Return ResourceManager.GetString("str335", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str336() As String
            Get
                Return ResourceManager.GetString("str336", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str337() As String
            Get
                Return ResourceManager.GetString("str337", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str338() As String
            Get
                Return ResourceManager.GetString("str338", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str339() As String
            Get
                Return ResourceManager.GetString("str339", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str340() As String
            Get
                Return ResourceManager.GetString("str340", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str341() As String
            Get
                Return ResourceManager.GetString("str341", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str342() As String
            Get
                Return ResourceManager.GetString("str342", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str343() As String
            Get
                Return ResourceManager.GetString("str343", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str344() As String
            Get
                Return ResourceManager.GetString("str344", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str345() As String
            Get
                Return ResourceManager.GetString("str345", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str346() As String
            Get
                Return ResourceManager.GetString("str346", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str347() As String
            Get
                Return ResourceManager.GetString("str347", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str348() As String
            Get
                Return ResourceManager.GetString("str348", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str349() As String
            Get
                Return ResourceManager.GetString("str349", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str350() As String
            Get
                Return ResourceManager.GetString("str350", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str351() As String
            Get
                Return ResourceManager.GetString("str351", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str352() As String
            Get
                Return ResourceManager.GetString("str352", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str353() As String
            Get
                Return ResourceManager.GetString("str353", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str354() As String
            Get
                Return ResourceManager.GetString("str354", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str355() As String
            Get
                Return ResourceManager.GetString("str355", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str356() As String
            Get
                Return ResourceManager.GetString("str356", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str357() As String
            Get
                Return ResourceManager.GetString("str357", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str358() As String
            Get
                Return ResourceManager.GetString("str358", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str359() As String
            Get
                Return ResourceManager.GetString("str359", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str360() As String
            Get
                Return ResourceManager.GetString("str360", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str361() As String
            Get
                Return ResourceManager.GetString("str361", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str362() As String
            Get
                Return ResourceManager.GetString("str362", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str363() As String
            Get
                Return ResourceManager.GetString("str363", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str364() As String
            Get
                Return ResourceManager.GetString("str364", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str365() As String
            Get
                Return ResourceManager.GetString("str365", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str366() As String
            Get
                Return ResourceManager.GetString("str366", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str367() As String
            Get
                Return ResourceManager.GetString("str367", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str368() As String
            Get
                Return ResourceManager.GetString("str368", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str369() As String
            Get
                Return ResourceManager.GetString("str369", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str370() As String
            Get
                Return ResourceManager.GetString("str370", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str371() As String
            Get
                Return ResourceManager.GetString("str371", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str372() As String
            Get
                Return ResourceManager.GetString("str372", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str373() As String
            Get
                Return ResourceManager.GetString("str373", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str374() As String
            Get
                Return ResourceManager.GetString("str374", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str375() As String
            Get
                Return ResourceManager.GetString("str375", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str376() As String
            Get
                Return ResourceManager.GetString("str376", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str377() As String
            Get
                Return ResourceManager.GetString("str377", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str378() As String
            Get
                Return ResourceManager.GetString("str378", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str379() As String
            Get
                Return ResourceManager.GetString("str379", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str380() As String
            Get
                Return ResourceManager.GetString("str380", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str381() As String
            Get
                Return ResourceManager.GetString("str381", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str382() As String
            Get
                Return ResourceManager.GetString("str382", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str383() As String
            Get
                Return ResourceManager.GetString("str383", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str384() As String
            Get
                Return ResourceManager.GetString("str384", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str385() As String
            Get
                Return ResourceManager.GetString("str385", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str386() As String
            Get
                Return ResourceManager.GetString("str386", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str387() As String
            Get
                Return ResourceManager.GetString("str387", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str388() As String
            Get
                Return ResourceManager.GetString("str388", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str389() As String
            Get
                Return ResourceManager.GetString("str389", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str390() As String
            Get
                Return ResourceManager.GetString("str390", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str391() As String
            Get
                Return ResourceManager.GetString("str391", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str392() As String
            Get
                Return ResourceManager.GetString("str392", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str393() As String
            Get
                Return ResourceManager.GetString("str393", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str394() As String
            Get
                Return ResourceManager.GetString("str394", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str395() As String
            Get
                Return ResourceManager.GetString("str395", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str396() As String
            Get
                Return ResourceManager.GetString("str396", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str397() As String
            Get
                Return ResourceManager.GetString("str397", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str398() As String
            Get
                Return ResourceManager.GetString("str398", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str399() As String
            Get
                Return ResourceManager.GetString("str399", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str400() As String
            Get
                Return ResourceManager.GetString("str400", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str401() As String
            Get
                Return ResourceManager.GetString("str401", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str402() As String
            Get
                Return ResourceManager.GetString("str402", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str403() As String
            Get
                Return ResourceManager.GetString("str403", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str404() As String
            Get
                Return ResourceManager.GetString("str404", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str405() As String
            Get
                Return ResourceManager.GetString("str405", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str406() As String
            Get
                Return ResourceManager.GetString("str406", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str407() As String
            Get
                Return ResourceManager.GetString("str407", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str408() As String
            Get
                Return ResourceManager.GetString("str408", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str409() As String
            Get
                Return ResourceManager.GetString("str409", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str410() As String
            Get
                Return ResourceManager.GetString("str410", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str411() As String
            Get
                Return ResourceManager.GetString("str411", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str412() As String
            Get
                Return ResourceManager.GetString("str412", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str413() As String
            Get
                Return ResourceManager.GetString("str413", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str414() As String
            Get
                Return ResourceManager.GetString("str414", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str415() As String
            Get
                Return ResourceManager.GetString("str415", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str416() As String
            Get
                Return ResourceManager.GetString("str416", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str417() As String
            Get
                Return ResourceManager.GetString("str417", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str418() As String
            Get
                Return ResourceManager.GetString("str418", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str419() As String
            Get
                Return ResourceManager.GetString("str419", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str420() As String
            Get
                Return ResourceManager.GetString("str420", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str421() As String
            Get
                Return ResourceManager.GetString("str421", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str422() As String
            Get
                Return ResourceManager.GetString("str422", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str423() As String
            Get
                Return ResourceManager.GetString("str423", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str424() As String
            Get
                Return ResourceManager.GetString("str424", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str425() As String
            Get
                Return ResourceManager.GetString("str425", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str426() As String
            Get
                Return ResourceManager.GetString("str426", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str427() As String
            Get
                Return ResourceManager.GetString("str427", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str428() As String
            Get
                Return ResourceManager.GetString("str428", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str429() As String
            Get
                Return ResourceManager.GetString("str429", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str430() As String
            Get
                Return ResourceManager.GetString("str430", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str431() As String
            Get
                Return ResourceManager.GetString("str431", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str432() As String
            Get
                Return ResourceManager.GetString("str432", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str433() As String
            Get
                Return ResourceManager.GetString("str433", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str434() As String
            Get
                Return ResourceManager.GetString("str434", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str435() As String
            Get
                Return ResourceManager.GetString("str435", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str436() As String
            Get
                Return ResourceManager.GetString("str436", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str437() As String
            Get
                Return ResourceManager.GetString("str437", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str438() As String
            Get
                Return ResourceManager.GetString("str438", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str439() As String
            Get
                Return ResourceManager.GetString("str439", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str440() As String
            Get
                Return ResourceManager.GetString("str440", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str441() As String
            Get
                Return ResourceManager.GetString("str441", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str442() As String
            Get
                Return ResourceManager.GetString("str442", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str443() As String
            Get
                Return ResourceManager.GetString("str443", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str444() As String
            Get
                Return ResourceManager.GetString("str444", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str445() As String
            Get
                Return ResourceManager.GetString("str445", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str446() As String
            Get
                Return ResourceManager.GetString("str446", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str447() As String
            Get
                Return ResourceManager.GetString("str447", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str448() As String
            Get
                Return ResourceManager.GetString("str448", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str450() As String
            Get
                Return ResourceManager.GetString("str450", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str451() As String
            Get
                Return ResourceManager.GetString("str451", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str452() As String
            Get
                Return ResourceManager.GetString("str452", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str453() As String
            Get
                Return ResourceManager.GetString("str453", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str454() As String
            Get
                Return ResourceManager.GetString("str454", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property str455() As String
            Get
                Return ResourceManager.GetString("str455", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
