''' <summary>
''' Holds program-wide state as public module fields, plus a security-logging call and a
''' filter-escaping helper. Because module members are shared, all code in the program reads and
''' writes a single copy of each field, and a value left by one caller stays visible to every later
''' caller until it is overwritten. Fields with initializers, including the drive-based paths, get
''' their values once when the module is first used; the rest start at their type defaults.
''' Registra_seguridad depends on the access user fields and on strTipo and strActividad being set
''' beforehand.
''' </summary>
Module Module1

    ''' <summary>
    ''' In a declaration like this one, every name before As String is typed String. String fields
    ''' without an initializer start as Nothing rather than an empty string, so calling a method
    ''' such as Trim on one before it is assigned throws.
    ''' </summary>
    Public modSvrSql, modNomSvrSql, modPswSql, modAccBD, modAccBD2, modCnx As String
    Public mLicPc, mLicAutPc As String
    Public modstrBDSEG, modstrCnnBDSEG As String
    Public modstrBDOpe, modstrcnnBDOpe As String
    Public modstrBDPol, modstrcnnBDPol As String
    Public modstrBDCnt, modstrcnnBDCnt As String
    Public modPathSvrSieSqlHtp, modPathCarpPcHtp, modPathCarpSvrSieHtp, modArchHtp, modTitHtp As String
    Public modImagen As System.Drawing.Image
    Public modstrImagen, modConVta As String
    Public modAccesoAutorizado As Boolean
    Public modNombreEmpresa As String
    Public modNombreUsuario As String
    ''' <summary>The database administrator's password, from the installation's settings (app.config), not from the code.</summary>
    Public modPswSqlNew As String
    Public modSa As String = "sa"
    ''' <summary>
    ''' Each backslash path here has a forward-slash twin. The Std2 and Res2 forms end with a slash
    ''' while modPathVenta2 does not, so code that appends a file name must add the separator only
    ''' for modPathVenta2.
    ''' </summary>
    Public modPathVenta As String = "C:\BDrive\ZBack"
    Public modPathVenta2 As String = "/BDrive/ZBack"
    Public modPathVentaStd As String = "C:\BDrive\ZBack"
    Public modPathVentaStd2 As String = "/BDrive/ZBack/"
    Public modPathVentaRes As String = "C:\BDrive\ZBack2"
    Public modPathVentaRes2 As String = "/BDrive/ZBack2/"
    Public modPathUrl As String = ""
    ''' <summary>
    ''' These relative paths begin with a backslash and carry no drive, unlike modPathImag through
    ''' modPathBD below, which get the drive prefixed.
    ''' </summary>
    Public modPathDirSie As String = "\Programas VEGA"
    Public modPathDirUti As String = "\Utilerias VEGA\Utilerias de Base de Datos SQL"
    Public modPathDirIns As String = "\Costos\Insumos"
    Public modPathDirRec As String = "\Costos\Recetas"
    Public modPathSierraDocs As String = "\VegaDocs"
    Public modPathSierraDocsBitMaps As String = "\VegaDocs\BitMaps"
    Public modPathInsumos As String = "\VegaDocs\BitMaps\Insumos"
    Public modPathRecetas As String = "\VegaDocs\BitMaps\Recetas"
    ''' <summary>
    ''' Mid(CurDir(), 1, 2) keeps the first two characters of the current directory, which for a
    ''' drive path is the drive letter and colon. Started in D:\Apps\Bin, this yields
    ''' D:\VegaDocs\Imag. The value is fixed when the module initializes, so later changes of the
    ''' current directory do not move these four paths.
    ''' </summary>
    Public modPathImag As String = Mid(CurDir(), 1, 2) & "\VegaDocs\Imag"
    Public modPathPdf As String = Mid(CurDir(), 1, 2) & "\VegaDocs\Pdf"
    Public modPathLics As String = Mid(CurDir(), 1, 2) & "\VegaLics"
    Public modPathBD As String = Mid(CurDir(), 1, 2) & "\VegaBD"

    Public modVersionSoftware As String = "Feb-2009"
    Public modSistema As String = "16"
    Public modMaxSistemas As Integer = 50

    Public mSup, mCat, mSub, mPlu As String
    Public modLogoSierra, modLogoGrande, modLogoChico, modLogoSolo As String
    Public modSierraNet As String
    Public modClaveLicencia As String
    Public modCodigo, modClaveIns, modClaveNom, modClaveUco, modClaveBas, modClaveRec As String
    Public modGpoSel, modMarTip, modPorc, modClaveUpc, modCanImp As String
    Public modConcContab As String
    Public modSer As String
    Public modPassword As String
    Public modPasswordAcceso, modClaveUsuario, modClaveAge, modClaveUsuarioAcceso, modNombreUsuarioAcceso As String
    Public modTipo As String
    Public modAutorizaciones As String
    Public modAno As String
    Public modOpciones As String
    Public modFecImp As String
    Public modFecSta As String
    Public modPolCheck As String
    Public modForCve As String
    Public modVectorAnos, modVecSel, modClaveGpo, modClaveSel As String
    Public modStrSort, modStrFiltro As String
    Public modClave As String
    Public modNol As String
    Public modNoc As String
    Public modRep As Integer
    Public modRepBas As Integer
    Public modRepRec As Integer
    Public modStaRep As Integer
    Public modTip As Integer
    Public modRecVer, modRecPv, modRecMc, modTotRec As Integer
    Public modInsMp, modInsMo, modInsEq As Integer
    Public modBas, modIns, modAli, modBeb As Integer
    Public modTotPlus, modPlus As Integer
    Public modTipCom As Integer
    Public modInsTot, modDes, modClaveIva, modTip2 As String
    Public modGrupo, modNombreGrupo As String
    Public modClaveCiudad, modClavePol, modClaveAlm As String
    Public modClaveCnt, modNomCta As String
    Public modVecCC, modCtaContab, modCtaIva, modNomCtaIva, modCtaComPrv, modNomComPrv, modCtaComCli, modNomComCli As String
    Public modForFac As String
    Public modLicPc, mMsgLic As String
    Public modMensaje As String
    Public modAloDes As String
    Public modRevAut As String
    Public ModCtaVta As String
    Public modCtaVtaNom As String
    Public modClavePedimento As String
    Public modFacturar As String
    Public modMsgTra As String
    Public mCliRfc As String
    Public modRepIns As Integer
    Public modIntCnx, modAc As Integer
    Public mProCli As Integer
    Public mdblLic As Decimal
    Public modMac As String

    Public mdecSubX, mdecPorDscX, mdecPorAntX, mdecPorMes3X, mdecPorMes12X As Decimal
    Public mdecMes3X, mdecMes12X, mdecDscX, mdecTotX, mdecAntX, mdecTotMes3X, mdecTotMes12X As Decimal
    Public modAutorizaLicencia As Boolean
    Public Structure RegistroCnt
        Dim Registro As String
    End Structure

    Public Structure RegistroLicPc
        Dim RegLicPc As String
    End Structure

    Public Structure RegistroLicencia
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
        Dim Clave As String
        Dim Autorizaciones As String
        Dim StatusPrueba As String
        Dim FechaPrueba As String
        Dim NumeroAut As String
        Dim NumeroSta As String
        Dim NumRemAut As String
        Dim LicPc As String
        Dim Cnx As String
        Dim ValidBin As String
    End Structure
    Public Structure LicenciaTemporal
        Dim Licencia As String
        Dim NombreFiscal As String
        Dim Codigo As String
    End Structure
    Public Structure RegEmpresa
        Dim strNombreEmpresa As String
    End Structure
    Public Structure RegistroServidor
        Dim RegistroSql As String
    End Structure
    Public Structure RegistroTem
        Dim RegTem As String
    End Structure
    Public modBalRes, modCtaRes, modCtaAju, modStaExhRep, modTit As String
    Public modSalPrm, modSalPrmDia, modVecSup, mNomAge, modVecPrm, modVecRep, modIva, modIvaInc, modFechas As String
    Public modTitRep, modTitRep2, modTitRep3, mDes, modClaveCat As String
    Public modDecIva, modDecUsoHer, modDecInd, modPctoMin, modPctoMax, modRecMin, modRecMax As Decimal
    Public modNomMes, modDia, modMesOpe, modVecAud As String
    Public modExhPol As String
    Public modClavePrv, modClaveCli, mClave, mClaveDes As String
    Public modDom, modCol, modCiu, modRfc, modFol, modCp, modCurp, modFolDg, modFolMa As String
    Public modRepPer, modNomRepPer As String
    Public modGpo, modNomGpo, modSel, modNomSel, modImptxt, modVecCom As String
    Public modPrecio, modTipoF, modFiltro, mCveSat As String
    Public modTca As Decimal
    Public modDecTot As Decimal
    Public modDecPorIva As Decimal
    Public modInteres, mdecIva, mdecPiva As Decimal
    Public modZon, modNomZon, modClaveSerie As String
    Public strLblInsAnt As String
    Public strNumPed As String
    Public strFecPed As String
    Public modCnxPol, mMsgIva, mFolio, mCli, mFec, mPathPdf As String
    Public modTabIva, modStaIva, modMon, modBan, modFac, modLoad, mRep, mintUsoCfdi As Integer
    Public modAlmCom, modAlmVta, modAdu, modMoneda, modFiltros, modMensaje2, modLugExp, modVecFac, mCveIesp As String
    Public modAutIva, modAutTca, modAutMon, modAutPco, modExhFac, modStaRei, modIntCnt As String
    Public modClaveTipPol, modPedImp, modNomTipPolPro, modStaCnx As String
    Public modCtaIvaF, modNomCtaIvaF, modCtaComCliF, modNomComCliF, modImpNot, modCliPub, modComent As String
    Public modForPre, modForNot As String
    Public modAge, modCarLin, modLinFac As String
    Public modClaveZon As String
    Public mIva0, mIva1, mIva2, mIva3, mdecPinsX As Decimal
    Public mDecSal As Decimal
    Public mZon, mZon1, mZon2, mTelCli, mMsgDesc, mMeses1, mMeses2, mMsgDscCred, mDescripcion As String
    Public modNomCec, mDesEsp, mDesLey, mHorEnt, mNumSuc, mCodAgr, modCta As String
    Public modClaveConc, modClaveCen, modClaveCec As String
    ''' <summary>
    ''' A Date field defaults to Date.MinValue until assigned, so an unset value is not
    ''' distinguishable from that minimum.
    ''' </summary>
    Public mFecEnt As Date
    Public mdecAnt As Decimal
    Public mintRegFis, mintForPag, mintMetPag, mintTipRep As Integer
    Public strTipo, strActividad As String
    Public mPswUsr, mPswDoc, mPswSft, mPswUti, mPswSql, mPswBd, mPswSrv, mPswLic, mPathUrl, mstrUrl, mstrPathSvrSqlSft As String
    Public mRfcPubNa As String = "XAXX010101000"
    Public mRfcPubEx As String = "XEXX010101000"
    ''' <summary>
    ''' One DataView is created without a table when the module initializes and is shared by all
    ''' callers, so a Table, RowFilter or Sort set by one caller is what the next caller sees.
    ''' </summary>
    Public modDataView As New DataView
    Public modCnr As String
    ''' <summary>
    ''' Declared with upper bound 10, so the array holds 11 elements, indexes 0 through 10.
    ''' </summary>
    Public modLicMacAdr(10) As String
    Public modAutorizacionesDemo As String
    Public modManualSis As String
    Public modPathMan As String
    Public mFecVal, mCod, mCve As String
    Public mExisteLicSs, mBolValUtiKeyDoc As Boolean
    Public mSta As String
    Public mCtaBcoEmi, mNomBcoEmi, mRfcBcoEmi, mCveBcoSat, mCveBcoSatRec As String
    Public mBco As Integer
    Public mRfcBcoRec, mNomBcoRec As String
    ''' <summary>
    ''' A single instance is created at module initialization; Registra_seguridad overwrites its
    ''' four properties on each call and reuses it.
    ''' </summary>
    Public claRegSeg As New claseRegistraSeguridad
    Public mBolErrorSS As String
    Public mErrorLeerSvr As Boolean
    Public intLongReg As Integer = 1024
    Public mSvr As String = "server.example"
    ''' <summary>
    ''' Copies the accessing user's number and name, strTipo and strActividad into the shared
    ''' claRegSeg, then calls its Registra_Seguridad. All four values must be set before this runs.
    ''' </summary>
    Public Sub Registra_seguridad()
        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        ' Trim throws NullReferenceException if modNombreUsuarioAcceso has never been assigned,
        ' and the same holds for strActividad two lines below.
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso.Trim
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad.Trim
        claRegSeg.Registra_Seguridad()
    End Sub
    ''' <summary>
    ''' Puts the wildcards of a DataView LIKE pattern ([, * and %) in brackets, so a name typed in a
    ''' list's search box is looked for as it is.
    ''' </summary>
    Public Function Escapa_Comodines(ByVal strValor As String) As String
        ' The [ character is replaced first, because doing it later would also bracket the [
        ' characters added for * and %. For example, 50%[a] becomes 50%[[]a] and then 50[%][[]a].
        ' A Nothing argument throws.
        Return strValor.Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
    End Function
End Module
