Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MAIN")>  _
        Public Property ctlResult_Key() As String
            Get
                Return CType(Me("ctlResult_Key"),String)
            End Get
            Set
                Me("ctlResult_Key") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MainView() As Boolean
            Get
                Return CType(Me("MainView"),Boolean)
            End Get
            Set
                Me("MainView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("RL_DOCCHAPTER")>  _
        Public Property RoleType() As String
            Get
                Return CType(Me("RoleType"),String)
            End Get
            Set
                Me("RoleType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property ctlPicture_PictureType() As Integer
            Get
                Return CType(Me("ctlPicture_PictureType"),Integer)
            End Get
            Set
                Me("ctlPicture_PictureType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1050")>  _
        Public Property ctlPicture_HeightPicturePixelsOrig() As Integer
            Get
                Return CType(Me("ctlPicture_HeightPicturePixelsOrig"),Integer)
            End Get
            Set
                Me("ctlPicture_HeightPicturePixelsOrig") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("750")>  _
        Public Property ctlPicture_WidthPicturePixelsOrig() As Integer
            Get
                Return CType(Me("ctlPicture_WidthPicturePixelsOrig"),Integer)
            End Get
            Set
                Me("ctlPicture_WidthPicturePixelsOrig") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowRoot() As Boolean
            Get
                Return CType(Me("ShowRoot"),Boolean)
            End Get
            Set
                Me("ShowRoot") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowIcons() As Boolean
            Get
                Return CType(Me("ShowIcons"),Boolean)
            End Get
            Set
                Me("ShowIcons") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ControlEnabled() As Boolean
            Get
                Return CType(Me("ControlEnabled"),Boolean)
            End Get
            Set
                Me("ControlEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowRootLines() As Boolean
            Get
                Return CType(Me("ShowRootLines"),Boolean)
            End Get
            Set
                Me("ShowRootLines") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowBorder() As Boolean
            Get
                Return CType(Me("ShowBorder"),Boolean)
            End Get
            Set
                Me("ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoUpdate() As Boolean
            Get
                Return CType(Me("AutoUpdate"),Boolean)
            End Get
            Set
                Me("AutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property MultiSelect() As Boolean
            Get
                Return CType(Me("MultiSelect"),Boolean)
            End Get
            Set
                Me("MultiSelect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property HideHeader() As Boolean
            Get
                Return CType(Me("HideHeader"),Boolean)
            End Get
            Set
                Me("HideHeader") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Appearance() As Integer
            Get
                Return CType(Me("Appearance"),Integer)
            End Get
            Set
                Me("Appearance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowRefresh() As Boolean
            Get
                Return CType(Me("ShowRefresh"),Boolean)
            End Get
            Set
                Me("ShowRefresh") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("262, 230")>  _
        Public Property frmMain_location() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmMain_location"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmMain_location") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlProperties_SearchMode() As Boolean
            Get
                Return CType(Me("ctlProperties_SearchMode"),Boolean)
            End Get
            Set
                Me("ctlProperties_SearchMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlProperties_Enabled() As Boolean
            Get
                Return CType(Me("ctlProperties_Enabled"),Boolean)
            End Get
            Set
                Me("ctlProperties_Enabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctl3dFrame_ShowBorder() As Boolean
            Get
                Return CType(Me("ctl3dFrame_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctl3dFrame_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlBrowswAddress_FileName() As String
            Get
                Return CType(Me("ctlBrowswAddress_FileName"),String)
            End Get
            Set
                Me("ctlBrowswAddress_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlChapterEdit2_RoleType() As String
            Get
                Return CType(Me("ctlChapterEdit2_RoleType"),String)
            End Get
            Set
                Me("ctlChapterEdit2_RoleType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlChapterEdit2_AutoTextChecked() As Boolean
            Get
                Return CType(Me("ctlChapterEdit2_AutoTextChecked"),Boolean)
            End Get
            Set
                Me("ctlChapterEdit2_AutoTextChecked") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlChildEntities_AutoUpdate() As Boolean
            Get
                Return CType(Me("ctlChildEntities_AutoUpdate"),Boolean)
            End Get
            Set
                Me("ctlChildEntities_AutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlChildHeader_ShowRefresh() As Boolean
            Get
                Return CType(Me("ctlChildHeader_ShowRefresh"),Boolean)
            End Get
            Set
                Me("ctlChildHeader_ShowRefresh") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property ctlColorScroll_LoColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ctlColorScroll_LoColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ctlColorScroll_LoColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property ctlColorScroll_HiColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ctlColorScroll_HiColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ctlColorScroll_HiColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ctlColorScroll_Appearance() As Integer
            Get
                Return CType(Me("ctlColorScroll_Appearance"),Integer)
            End Get
            Set
                Me("ctlColorScroll_Appearance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ctlColorScroll_BorderStyle() As Integer
            Get
                Return CType(Me("ctlColorScroll_BorderStyle"),Integer)
            End Get
            Set
                Me("ctlColorScroll_BorderStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlColorScroll_SpecialEffect() As Boolean
            Get
                Return CType(Me("ctlColorScroll_SpecialEffect"),Boolean)
            End Get
            Set
                Me("ctlColorScroll_SpecialEffect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlColorScroll_Reversed() As Boolean
            Get
                Return CType(Me("ctlColorScroll_Reversed"),Boolean)
            End Get
            Set
                Me("ctlColorScroll_Reversed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlColorScroll_Animate() As String
            Get
                Return CType(Me("ctlColorScroll_Animate"),String)
            End Get
            Set
                Me("ctlColorScroll_Animate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("InactiveBorder")>  _
        Public Property ctlColorScroll_BorderColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ctlColorScroll_BorderColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ctlColorScroll_BorderColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlColorScroll_ShowBorder() As Boolean
            Get
                Return CType(Me("ctlColorScroll_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctlColorScroll_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlEdit_ReadOnly() As Boolean
            Get
                Return CType(Me("ctlEdit_ReadOnly"),Boolean)
            End Get
            Set
                Me("ctlEdit_ReadOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlEdit_AutoUpdate() As Boolean
            Get
                Return CType(Me("ctlEdit_AutoUpdate"),Boolean)
            End Get
            Set
                Me("ctlEdit_AutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlEditDocument_RoleType() As String
            Get
                Return CType(Me("ctlEditDocument_RoleType"),String)
            End Get
            Set
                Me("ctlEditDocument_RoleType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlEditHeader_AutoUpdate() As Boolean
            Get
                Return CType(Me("ctlEditHeader_AutoUpdate"),Boolean)
            End Get
            Set
                Me("ctlEditHeader_AutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlHtmlEditor_PersistButtons() As Boolean
            Get
                Return CType(Me("ctlHtmlEditor_PersistButtons"),Boolean)
            End Get
            Set
                Me("ctlHtmlEditor_PersistButtons") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlList_MultiSelect() As Boolean
            Get
                Return CType(Me("ctlList_MultiSelect"),Boolean)
            End Get
            Set
                Me("ctlList_MultiSelect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlList_HideHeader() As Boolean
            Get
                Return CType(Me("ctlList_HideHeader"),Boolean)
            End Get
            Set
                Me("ctlList_HideHeader") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property ctlList_Appearance() As Integer
            Get
                Return CType(Me("ctlList_Appearance"),Integer)
            End Get
            Set
                Me("ctlList_Appearance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlList_ControlEnabled() As Boolean
            Get
                Return CType(Me("ctlList_ControlEnabled"),Boolean)
            End Get
            Set
                Me("ctlList_ControlEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlList_ShowBorder() As Boolean
            Get
                Return CType(Me("ctlList_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctlList_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlList_AutoUpdate() As Boolean
            Get
                Return CType(Me("ctlList_AutoUpdate"),Boolean)
            End Get
            Set
                Me("ctlList_AutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlMultiText_BoxText() As String
            Get
                Return CType(Me("ctlMultiText_BoxText"),String)
            End Get
            Set
                Me("ctlMultiText_BoxText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ctlMultiText_MaxLength() As Integer
            Get
                Return CType(Me("ctlMultiText_MaxLength"),Integer)
            End Get
            Set
                Me("ctlMultiText_MaxLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlMultiText_ViewOnly() As Boolean
            Get
                Return CType(Me("ctlMultiText_ViewOnly"),Boolean)
            End Get
            Set
                Me("ctlMultiText_ViewOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlMultiText_PasswordChar() As String
            Get
                Return CType(Me("ctlMultiText_PasswordChar"),String)
            End Get
            Set
                Me("ctlMultiText_PasswordChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlMultiText_ShowBorder() As Boolean
            Get
                Return CType(Me("ctlMultiText_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctlMultiText_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlNodeCombo_ReadOnly() As Boolean
            Get
                Return CType(Me("ctlNodeCombo_ReadOnly"),Boolean)
            End Get
            Set
                Me("ctlNodeCombo_ReadOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlNodeCombo_Enabled() As Boolean
            Get
                Return CType(Me("ctlNodeCombo_Enabled"),Boolean)
            End Get
            Set
                Me("ctlNodeCombo_Enabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlSearchPanel_Style3D() As Boolean
            Get
                Return CType(Me("ctlSearchPanel_Style3D"),Boolean)
            End Get
            Set
                Me("ctlSearchPanel_Style3D") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlSpinningLogo_ShowBorder() As Boolean
            Get
                Return CType(Me("ctlSpinningLogo_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctlSpinningLogo_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlSplitterHor_ShowBump() As Boolean
            Get
                Return CType(Me("ctlSplitterHor_ShowBump"),Boolean)
            End Get
            Set
                Me("ctlSplitterHor_ShowBump") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlSplitterVer_ShowBump() As Boolean
            Get
                Return CType(Me("ctlSplitterVer_ShowBump"),Boolean)
            End Get
            Set
                Me("ctlSplitterVer_ShowBump") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlSystemMessage_Border() As Boolean
            Get
                Return CType(Me("ctlSystemMessage_Border"),Boolean)
            End Get
            Set
                Me("ctlSystemMessage_Border") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlTextBox_Text() As String
            Get
                Return CType(Me("ctlTextBox_Text"),String)
            End Get
            Set
                Me("ctlTextBox_Text") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ctlTextBox_MaxLength() As Integer
            Get
                Return CType(Me("ctlTextBox_MaxLength"),Integer)
            End Get
            Set
                Me("ctlTextBox_MaxLength") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ctlTextBox_ViewOnly() As Boolean
            Get
                Return CType(Me("ctlTextBox_ViewOnly"),Boolean)
            End Get
            Set
                Me("ctlTextBox_ViewOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ctlTextBox_PasswordChar() As String
            Get
                Return CType(Me("ctlTextBox_PasswordChar"),String)
            End Get
            Set
                Me("ctlTextBox_PasswordChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ctlTextBox_ShowBorder() As Boolean
            Get
                Return CType(Me("ctlTextBox_ShowBorder"),Boolean)
            End Get
            Set
                Me("ctlTextBox_ShowBorder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("223")>  _
        Public Property ctlEditDocument_SplitterDistance() As Integer
            Get
                Return CType(Me("ctlEditDocument_SplitterDistance"),Integer)
            End Get
            Set
                Me("ctlEditDocument_SplitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public ReadOnly Property UseLicense() As Boolean
            Get
                Return CType(Me("UseLicense"),Boolean)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
        Public Property frmMain_splitterDistance() As Integer
            Get
                Return CType(Me("frmMain_splitterDistance"),Integer)
            End Get
            Set
                Me("frmMain_splitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("150")>  _
        Public Property ctlTreeView_splitterDistance() As Integer
            Get
                Return CType(Me("ctlTreeView_splitterDistance"),Integer)
            End Get
            Set
                Me("ctlTreeView_splitterDistance") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:2147/services/ControllerWS")>  _
        Public ReadOnly Property ObvaFen_dk_pelvitor_www_ControllerService() As String
            Get
                Return CType(Me("ObvaFen_dk_pelvitor_www_ControllerService"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
            "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
            "  <string>Symbol</string>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
            "</ArrayOfString>")>  _
        Public ReadOnly Property templateFonts() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("templateFonts"),Global.System.Collections.Specialized.StringCollection)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSelectedDriver() As String
            Get
                Return CType(Me("LastSelectedDriver"),String)
            End Get
            Set
                Me("LastSelectedDriver") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public ReadOnly Property enmLogGroup_lgSQL() As Boolean
            Get
                Return CType(Me("enmLogGroup_lgSQL"),Boolean)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public ReadOnly Property ProjectImportAllowed() As Boolean
            Get
                Return CType(Me("ProjectImportAllowed"),Boolean)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public ReadOnly Property IndexDatabases() As Boolean
            Get
                Return CType(Me("IndexDatabases"),Boolean)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ObvaFen.My.MySettings
            Get
                Return Global.ObvaFen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
