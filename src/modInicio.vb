''' <summary>
''' The start. Fills the Module1 values that describe the installation from My.Settings (app.config),
''' sets the working period from today's date, then runs the main menu.
''' </summary>
Module modInicio

    Public Sub Main()
        Application.EnableVisualStyles()
        Inicializa_Valores()
        Application.Run(New frmPre_MenuPrincipal)
    End Sub

    Public Sub Inicializa_Valores()
        With My.Settings
            modstrBDOpe = .modstrBDOpe : modstrcnnBDOpe = .modstrcnnBDOpe
            modstrBDCnt = .modstrBDCnt : modstrcnnBDCnt = .modstrcnnBDCnt
            modstrBDPol = .modstrBDPol : modstrcnnBDPol = .modstrcnnBDPol
            modstrBDSEG = .modstrBDSEG : modstrCnnBDSEG = .modstrCnnBDSEG
            modPswSqlNew = .modPswSqlNew
            modClaveUsuarioAcceso = .modClaveUsuarioAcceso
            modNombreUsuarioAcceso = .modNombreUsuarioAcceso
            modNombreEmpresa = .modNombreEmpresa
            modOpciones = .modOpciones : modVecCom = .modVecCom : modVecFac = .modVecFac
            modCliPub = .modCliPub : modAge = .modAge : modAlmVta = .modAlmVta
            modCtaIvaF = .modCtaIvaF : modComent = .modComent
            modTca = .modTca : modDecIva = .modDecIva
            mPathPdf = .mPathPdf : modLogoChico = .modLogoChico
            ' The items' pictures, in a folder on this machine.
            modPathInsumos = .modPathInsumos
            ' The SAT catalogue page ("Buscador de claves y productos"), on this machine.
            modPathUrl = .modPathUrl
        End With
        ' Working period: the current month of the current year, up to its last day.
        modAno = Today.Year.ToString
        modMesOpe = Today.Month.ToString("00")
        modDia = Date.DaysInMonth(Today.Year, Today.Month).ToString
        modNomMes = UCase(Globalization.CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.GetMonthName(Today.Month))
    End Sub
End Module
