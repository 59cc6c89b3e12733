Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("LanlaOpe")> _
        Public ReadOnly Property modstrBDOpe() As String
            Get
                Return CType(Me("modstrBDOpe"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433;Initial Catalog=LanlaOpe;User ID=sa;Password=lanla")> _
        Public ReadOnly Property modstrcnnBDOpe() As String
            Get
                Return CType(Me("modstrcnnBDOpe"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("LanlaCnt")> _
        Public ReadOnly Property modstrBDCnt() As String
            Get
                Return CType(Me("modstrBDCnt"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433;Initial Catalog=LanlaCnt;User ID=sa;Password=lanla")> _
        Public ReadOnly Property modstrcnnBDCnt() As String
            Get
                Return CType(Me("modstrcnnBDCnt"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("LanlaPol")> _
        Public ReadOnly Property modstrBDPol() As String
            Get
                Return CType(Me("modstrBDPol"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433;Initial Catalog=LanlaPol;User ID=sa;Password=lanla")> _
        Public ReadOnly Property modstrcnnBDPol() As String
            Get
                Return CType(Me("modstrcnnBDPol"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("LanlaSeg")> _
        Public ReadOnly Property modstrBDSEG() As String
            Get
                Return CType(Me("modstrBDSEG"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433;Initial Catalog=LanlaSeg;User ID=sa;Password=lanla")> _
        Public ReadOnly Property modstrCnnBDSEG() As String
            Get
                Return CType(Me("modstrCnnBDSEG"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property modPswSqlNew() As String
            Get
                Return CType(Me("modPswSqlNew"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("001")> _
        Public ReadOnly Property modClaveUsuarioAcceso() As String
            Get
                Return CType(Me("modClaveUsuarioAcceso"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ADMINISTRADOR")> _
        Public ReadOnly Property modNombreUsuarioAcceso() As String
            Get
                Return CType(Me("modNombreUsuarioAcceso"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("EMPRESA DEMO")> _
        Public ReadOnly Property modNombreEmpresa() As String
            Get
                Return CType(Me("modNombreEmpresa"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("11111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111")> _
        Public ReadOnly Property modOpciones() As String
            Get
                Return CType(Me("modOpciones"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("11111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111")> _
        Public ReadOnly Property modVecCom() As String
            Get
                Return CType(Me("modVecCom"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("11111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111")> _
        Public ReadOnly Property modVecFac() As String
            Get
                Return CType(Me("modVecFac"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("00001")> _
        Public ReadOnly Property modCliPub() As String
            Get
                Return CType(Me("modCliPub"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0001")> _
        Public ReadOnly Property modAge() As String
            Get
                Return CType(Me("modAge"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("001")> _
        Public ReadOnly Property modAlmVta() As String
            Get
                Return CType(Me("modAlmVta"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("2106 0001")> _
        Public ReadOnly Property modCtaIvaF() As String
            Get
                Return CType(Me("modCtaIvaF"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("099999")> _
        Public ReadOnly Property modComent() As String
            Get
                Return CType(Me("modComent"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public ReadOnly Property modTca() As Decimal
            Get
                Return CType(Me("modTca"), Decimal)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("16")> _
        Public ReadOnly Property modDecIva() As Decimal
            Get
                Return CType(Me("modDecIva"), Decimal)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/tmp")> _
        Public ReadOnly Property mPathPdf() As String
            Get
                Return CType(Me("mPathPdf"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/tmp/VegaDocs/BitMaps/Insumos")> _
        Public ReadOnly Property modPathInsumos() As String
            Get
                Return CType(Me("modPathInsumos"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/tmp/SierraDocs")> _
        Public ReadOnly Property strPathDocs() As String
            Get
                Return CType(Me("strPathDocs"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property modLogoChico() As String
            Get
                Return CType(Me("modLogoChico"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/PyS/catPyS.aspx")> _
        Public ReadOnly Property modPathUrl() As String
            Get
                Return CType(Me("modPathUrl"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.LanlaRel.My.MySettings
            Get
                Return Global.LanlaRel.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
