Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.3.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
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
         Global.System.Configuration.DefaultSettingValueAttribute("RoyalBlue")>  _
        Public Property Color_SETTING() As Global.System.Drawing.Color
            Get
                Return CType(Me("Color_SETTING"),Global.System.Drawing.Color)
            End Get
            Set
                Me("Color_SETTING") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property lastIPADR() As String
            Get
                Return CType(Me("lastIPADR"),String)
            End Get
            Set
                Me("lastIPADR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property lastPORT() As String
            Get
                Return CType(Me("lastPORT"),String)
            End Get
            Set
                Me("lastPORT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255.255.255.255")>  _
        Public Property UDP_BROADCAST_ADDRESS() As String
            Get
                Return CType(Me("UDP_BROADCAST_ADDRESS"),String)
            End Get
            Set
                Me("UDP_BROADCAST_ADDRESS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property lastCHECKLOOP() As Boolean
            Get
                Return CType(Me("lastCHECKLOOP"),Boolean)
            End Get
            Set
                Me("lastCHECKLOOP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PATH_DEFAULT_LCD() As String
            Get
                Return CType(Me("PATH_DEFAULT_LCD"),String)
            End Get
            Set
                Me("PATH_DEFAULT_LCD") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SEQimportFILE() As String
            Get
                Return CType(Me("SEQimportFILE"),String)
            End Get
            Set
                Me("SEQimportFILE") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_BASIC_SETUP() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_BASIC_SETUP"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_BASIC_SETUP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_PROGRAMM_EDITOR() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_PROGRAMM_EDITOR"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_PROGRAMM_EDITOR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_TRIGGER() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_TRIGGER"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_TRIGGER") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_ANALOG_INPORT() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_ANALOG_INPORT"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_ANALOG_INPORT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_BUS_INPORT() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_BUS_INPORT"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_BUS_INPORT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_TIMERS() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_TIMERS"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_TIMERS") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_SCENE_LINK() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_SCENE_LINK"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_SCENE_LINK") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_OVERVIEW_TEXT() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_OVERVIEW_TEXT"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_OVERVIEW_TEXT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_LCD_SETUP() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_LCD_SETUP"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_LCD_SETUP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_DATA_CONVERSION() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_DATA_CONVERSION"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_DATA_CONVERSION") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_TIMELINE() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_TIMELINE"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_TIMELINE") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property frmLOCATION_DMXPATCH() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmLOCATION_DMXPATCH"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmLOCATION_DMXPATCH") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SETUP_SEQ_EDITOR_HEXMODE() As Boolean
            Get
                Return CType(Me("SETUP_SEQ_EDITOR_HEXMODE"),Boolean)
            End Get
            Set
                Me("SETUP_SEQ_EDITOR_HEXMODE") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.VelvaLin.My.MySettings
            Get
                Return Global.VelvaLin.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
