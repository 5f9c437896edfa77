Namespace My

    ' The settings of LookupQRZ: the menu choices and the window's place and border (user), the QRZ
    ' account that frmSetup keeps (user), and the address of the QRZ XML service (application).
    Partial Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(sender As Object, e As EventArgs)
            If My.Application.SaveMySettingsOnExit Then My.Settings.Save()
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                SyncLock defaultInstance
                    If Not addedHandler Then
                        AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                        addedHandler = True
                    End If
                End SyncLock
                Return defaultInstance
            End Get
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")> _
        Public Property OverWrite() As Boolean
            Get
                Return CType(Me("OverWrite"), Boolean)
            End Get
            Set(value As Boolean)
                Me("OverWrite") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")> _
        Public Property AlwaysShowLookupWindow() As Boolean
            Get
                Return CType(Me("AlwaysShowLookupWindow"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AlwaysShowLookupWindow") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")> _
        Public Property AutoTransfer() As Boolean
            Get
                Return CType(Me("AutoTransfer"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AutoTransfer") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property hisName() As Boolean
            Get
                Return CType(Me("hisName"), Boolean)
            End Get
            Set(value As Boolean)
                Me("hisName") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property hisQTH() As Boolean
            Get
                Return CType(Me("hisQTH"), Boolean)
            End Get
            Set(value As Boolean)
                Me("hisQTH") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property USState() As Boolean
            Get
                Return CType(Me("USState"), Boolean)
            End Get
            Set(value As Boolean)
                Me("USState") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property USCounty() As Boolean
            Get
                Return CType(Me("USCounty"), Boolean)
            End Get
            Set(value As Boolean)
                Me("USCounty") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property Gridsquare() As Boolean
            Get
                Return CType(Me("Gridsquare"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Gridsquare") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property IOTA() As Boolean
            Get
                Return CType(Me("IOTA"), Boolean)
            End Get
            Set(value As Boolean)
                Me("IOTA") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("True")> _
        Public Property ShowAll() As Boolean
            Get
                Return CType(Me("ShowAll"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ShowAll") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("0, 0")> _
        Public Property Location() As Global.System.Drawing.Point
            Get
                Return CType(Me("Location"), Global.System.Drawing.Point)
            End Get
            Set(value As Global.System.Drawing.Point)
                Me("Location") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("None")> _
        Public Property Size() As Global.System.Windows.Forms.FormBorderStyle
            Get
                Return CType(Me("Size"), Global.System.Windows.Forms.FormBorderStyle)
            End Get
            Set(value As Global.System.Windows.Forms.FormBorderStyle)
                Me("Size") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")> _
        Public Property UserName() As String
            Get
                Return CType(Me("UserName"), String)
            End Get
            Set(value As String)
                Me("UserName") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")> _
        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(value As String)
                Me("Password") = value
            End Set
        End Property

        <ApplicationScopedSetting(), DefaultSettingValue("https://xmldata.qrz.com/xml/")> _
        Public ReadOnly Property QRZServer() As String
            Get
                Return CType(Me("QRZServer"), String)
            End Get
        End Property
    End Class

    <HideModuleName()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.LookupQRZ.My.MySettings
            Get
                Return Global.LookupQRZ.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
