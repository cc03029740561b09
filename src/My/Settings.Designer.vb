Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        ''' <summary>
        ''' Saved when the application shuts down, as SaveMySettingsOnExit asks.
        ''' </summary>
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                    addedHandler = True
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property InstantMenu() As Boolean
            Get
                Return CType(Me("InstantMenu"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("InstantMenu") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Red")> _
        Public Property PenColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("PenColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("PenColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("2")> _
        Public Property PenWidth() As Integer
            Get
                Return CType(Me("PenWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PenWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Dash")> _
        Public Property DashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DashStyle"), Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set(ByVal value As Global.System.Drawing.Drawing2D.DashStyle)
                Me("DashStyle") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Screen_Shot.My.MySettings
            Get
                Return Global.Screen_Shot.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
