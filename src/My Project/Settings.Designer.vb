Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1000000")> _
        Public Property vSize() As Long
            Get
                Return CType(Me("vSize"), Long)
            End Get
            Set(ByVal value As Long)
                Me("vSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property lastDir() As String
            Get
                Return CType(Me("lastDir"), String)
            End Get
            Set(ByVal value As String)
                Me("lastDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property chkUpdates() As Boolean
            Get
                Return CType(Me("chkUpdates"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkUpdates") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property showcommandline() As Boolean
            Get
                Return CType(Me("showcommandline"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("showcommandline") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property echoTEQC() As Boolean
            Get
                Return CType(Me("echoTEQC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("echoTEQC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property createBat() As Boolean
            Get
                Return CType(Me("createBat"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("createBat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property runBat() As Boolean
            Get
                Return CType(Me("runBat"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("runBat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property dAgency() As String
            Get
                Return CType(Me("dAgency"), String)
            End Get
            Set(ByVal value As String)
                Me("dAgency") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property dObserver() As String
            Get
                Return CType(Me("dObserver"), String)
            End Get
            Set(ByVal value As String)
                Me("dObserver") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
